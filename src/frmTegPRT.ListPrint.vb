' Draws a landscape note listing onto print pages, grouped by FS50240R when opDay is checked and
' otherwise by FS50070R, with a subtotal after each group of more than one row and a grand total
' at the end. intPrint builds the PrintDocument and preview dialog and wires prtDoc_PrintPage,
' which stores each page's Graphics in prtObj and calls tgMeiPrint once per page. tgMeiPrint keeps
' its resume position, page number, group key and running totals in Static locals, so each call
' continues where the previous page stopped. prtProc and prtLine turn a row number into a Y
' position from prtFont's height on prtObj, so intPrint must run before printing and prtObj must
' be set before any drawing. toolStripMenuSet builds the toolbar and hooks its click handlers.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Public Class frmTegPRT
    Inherits System.Windows.Forms.Form

    Private Sub prtDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        prtScaleSet(sender, e.Graphics)

        Dim RefFlag As Boolean

        RefFlag = GetDispData()

        Try

            ' prtObj must hold this page's Graphics before tgMeiPrint runs, because every prtProc
            ' and prtLine call draws on it and measures row height against it.
            prtObj = e.Graphics

            ' A True result makes the print system raise PrintPage again, and tgMeiPrint resumes
            ' from the row index it saved in lngStartIdx.
            e.HasMorePages = tgMeiPrint()

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Fills one page and returns True when rows remain, or False once the grand total is drawn.
    ''' The heading uses rows 2 to 4, and data starts at row 5. A page breaks when intRow passes 54,
    ''' so a page holds at most 50 lines, data and subtotal lines together. Because the Static state
    ''' survives between calls, a run must finish (reaching the reset near the end) before the next
    ''' print or preview starts cleanly.
    ''' </summary>
    Private Function tgMeiPrint() As Boolean

        ' Set back to 4 on every call, so the first loop pass on each page draws the heading and
        ' moves to row 5.
        Dim intRow As Long = 4      '行番号

        Static lngPageNo As Integer = 0     '頁番号

        Dim idx As Long             '手形の添字

        Static strHasBrKey As String   '期日キー

        Dim m_maxline As Integer            'MAX LINE数

        Dim fetchMsg As String      '検索文字

        Static lngTotal As Long        '総合計
        Static lngIdx As Integer    '行位置
        Static lngStartIdx As Integer   '印刷開始位置
        Static lngWork As Long
        Static intWork As Integer

        m_maxline = 54

        Dim tmparray As New ArrayList
        Dim hasarray As New ArrayList

        idx = 0
        ' A zero start index marks the first page of a run, so the group key and all totals are
        ' cleared. On later pages they carry over, which lets a group that spans pages keep one
        ' subtotal.
        If lngStartIdx = 0 Then
            strHasBrKey = Nothing
            lngWork = 0
            lngTotal = 0
            intWork = 0
        End If

        Try

            Cursor.Current = Cursors.WaitCursor

            ' When GetDispData returns False, the function keeps its default result of False, so
            ' no further pages are requested.
            If GetDispData() = True Then

                ' tmparray receives the full FT10 or FS10 rows, and hasarray receives only their
                ' key values in the same order. An index found in hasarray therefore addresses the
                ' matching record in tmparray. Both lists are reloaded on every page call.
                If Me.cmbTeg.Text = "受取手形" Then
                    fetchMsg = "select * from FT10 order by FT10010"
                    If FETCHCLS.fetchFT10(fetchMsg, tmparray) = True Then
                        For lngIdx = 0 To tmparray.Count - 1
                            hasarray.Add(tmparray(lngIdx).FT10010R)
                        Next
                    End If
                Else
                    fetchMsg = "select * from FS10 order by FS10010"
                    If FETCHCLS.fetchFS10(fetchMsg, tmparray) = True Then
                        For lngIdx = 0 To tmparray.Count - 1
                            hasarray.Add(tmparray(lngIdx).FS10010R)
                        Next
                    End If
                End If

                If opDay.Checked Then

                    ' Starts at the first row not printed on the previous page, or at 0 on the
                    ' first page.
                    For lngIdx = lngStartIdx To tegArray.Count - 1

                        If intRow = 4 Then

                            lngPageNo = lngPageNo + 1

                            '見出し印刷
                            dayheadPrint(lngPageNo)

                            intRow = 5

                        End If

                        '行位置確認
                        If intRow > m_maxline Then

                            ' The current row has not been drawn yet, so the next page starts with
                            ' it. For example, with no subtotal lines, page 1 prints indexes 0 to
                            ' 49 and stores 50 here.
                            lngStartIdx = lngIdx
                            tgMeiPrint = True

                            Exit Function

                        End If

                        ' strHasBrKey starts as Nothing on the first page. The first row of each
                        ' later page repeats the group key.
                        If strHasBrKey = Nothing Then
                            strHasBrKey = tegArray(lngIdx).FS50240R
                            prtProc(intRow, 20, tegArray(lngIdx).FS50240R)
                        ElseIf strHasBrKey <> tegArray(lngIdx).FS50240R Then

                            ' intWork counts the rows in the group just ended, and a subtotal line
                            ' is drawn only when it is above 1. For groups of 3 rows and then 1
                            ' row, one subtotal follows the first three rows and none follows the
                            ' single row. The subtotal takes its own row, and the new group's
                            ' first row goes below it.
                            If intWork > 1 Then
                                If keiPrint(strHasBrKey, lngWork, intRow) <> True Then
                                    errProc("TegPRT-tgMeiPrint", "期日計の印刷に失敗しました。")
                                End If
                                intRow = intRow + 1
                            End If

                            strHasBrKey = tegArray(lngIdx).FS50240R
                            lngWork = 0
                            intWork = 0

                            prtProc(intRow, 20, tegArray(lngIdx).FS50240R)

                        ElseIf intRow = 5 Then
                            prtProc(intRow, 20, tegArray(lngIdx).FS50240R)
                        End If

                        prtProc(intRow, 130, tegArray(lngIdx).FS50040R)
                        prtProc(intRow, 240, String.Format("{0,9:########0}", tegArray(lngIdx).FS50050R))

                        If Me.cmbTeg.Text = "受取手形" Then
                            ' The record's FS50070R is matched against the FT10/FS10 keys. When no
                            ' key matches, column 340 is left blank for this row.
                            idx = hasarray.IndexOf(tegArray(lngIdx).FS50070R)
                            If idx <> -1 Then
                                prtProc(intRow, 340, cvCharByte(tmparray(idx).FT10060R, 1, 20))
                            End If
                        Else
                            idx = hasarray.IndexOf(tegArray(lngIdx).FS50070R)
                            If idx <> -1 Then
                                prtProc(intRow, 340, cvCharByte(tmparray(idx).FS10060R, 1, 20))
                            End If
                        End If

                        prtProc(intRow, 550, cvCharByte(tegArray(lngIdx).FS50120R, 1, 10))
                        prtProc(intRow, 670, String.Format("{0,11:###,###,##0}", tegArray(lngIdx).FS50200R))
                        prtProc(intRow, 780, cvCharByte(tegArray(lngIdx).FS50140R, 1, 20))
                        prtProc(intRow, 990, cvCharByte(tegArray(lngIdx).FS50230R, 1, 20))

                        intRow = intRow + 1

                        intWork = intWork + 1
                        ' FS50200R, the value drawn at column 670, feeds both the current group's
                        ' subtotal and the grand total.
                        lngWork = lngWork + tegArray(lngIdx).FS50200R
                        lngTotal = lngTotal + tegArray(lngIdx).FS50200R

                    Next

                    ' The loop never sees a key change after the last row, so the final group's
                    ' subtotal is drawn here.
                    If intWork > 1 Then

                        If keiPrint(strHasBrKey, lngWork, intRow) <> True Then
                            errProc("frmTegPRT-tgMeiPrint", "小計印刷に失敗しました")
                        End If

                    End If

                    ' Skips one row, so the grand total sits below the last subtotal or leaves a
                    ' blank line after the last data row.
                    intRow = intRow + 1
                    prtProc(intRow, 340, "(◆◇　合計　◇◆")
                    ' The closing parenthesis pairs with the opening one in the label at column
                    ' 340.
                    prtProc(intRow, 670, String.Format("{0,11:###,###,##0}", lngTotal) & ")")

                Else 'opTkrSaki
                    ' Mirrors the FS50240R branch, but groups by FS50070R and labels each group
                    ' with the name looked up in tmparray instead of the key itself.
                    For lngIdx = lngStartIdx To tegArray.Count - 1

                        If intRow = 4 Then

                            lngPageNo = lngPageNo + 1

                            '見出し印刷
                            tkheadPrint(lngPageNo)

                            intRow = 5

                        End If
                        '行位置確認

                        If intRow > m_maxline Then

                            lngStartIdx = lngIdx
                            tgMeiPrint = True

                            Exit Function

                        End If

                        ' On the first group the label is the looked-up name. When the key has no
                        ' match in hasarray, nothing is drawn in column 20.
                        If strHasBrKey = Nothing Then
                            strHasBrKey = tegArray(lngIdx).FS50070R
                            If Me.cmbTeg.Text = "受取手形" Then
                                idx = hasarray.IndexOf(strHasBrKey)
                                If idx <> -1 Then
                                    prtProc(intRow, 20, cvCharByte(tmparray(idx).FT10060R, 1, 20))
                                End If
                            Else
                                idx = hasarray.IndexOf(tegArray(lngIdx).FS50070R)
                                If idx <> -1 Then
                                    prtProc(intRow, 20, cvCharByte(tmparray(idx).FS10060R, 1, 20))
                                End If
                            End If
                        ElseIf strHasBrKey <> tegArray(lngIdx).FS50070R Then

                            If intWork > 1 Then
                                If keiPrint(strHasBrKey, lngWork, intRow) <> True Then
                                    errProc("TegPRT-tgExcel", "取引先計の印刷に失敗しました。")
                                End If
                                intRow = intRow + 1
                            End If

                            If Me.cmbTeg.Text = "受取手形" Then
                                idx = hasarray.IndexOf(tegArray(lngIdx).FS50070R)
                                If idx <> -1 Then
                                    prtProc(intRow, 20, cvCharByte(tmparray(idx).FT10060R, 1, 20))
                                End If
                            Else
                                idx = hasarray.IndexOf(tegArray(lngIdx).FS50070R)
                                If idx <> -1 Then
                                    prtProc(intRow, 20, cvCharByte(tmparray(idx).FS10060R, 1, 20))
                                End If
                            End If
                            strHasBrKey = tegArray(lngIdx).FS50070R
                            lngWork = 0
                            intWork = 0

                        ElseIf intRow = 5 Then
                            ' The first data row of a continuation page repeats the current
                            ' group's name, so the group stays identifiable after a page break.
                            idx = hasarray.IndexOf(strHasBrKey)
                            If idx <> -1 Then
                                If Me.cmbTeg.Text = "受取手形" Then
                                    prtProc(intRow, 20, cvCharByte(tmparray(idx).FT10060R, 1, 20))
                                Else
                                    prtProc(intRow, 20, cvCharByte(tmparray(idx).FS10060R, 1, 20))
                                End If
                            End If
                        End If

                        prtProc(intRow, 250, tegArray(lngIdx).FS50240R)
                        prtProc(intRow, 380, tegArray(lngIdx).FS50040R)
                        ' This layout shows FS50060R in this column, where the FS50240R layout
                        ' shows FS50050R.
                        prtProc(intRow, 480, String.Format("{0,9:########0}", tegArray(lngIdx).FS50060R))
                        prtProc(intRow, 550, cvCharByte(tegArray(lngIdx).FS50120R, 1, 10))
                        prtProc(intRow, 670, String.Format("{0,11:###,###,##0}", tegArray(lngIdx).FS50200R))
                        prtProc(intRow, 780, cvCharByte(tegArray(lngIdx).FS50140R, 1, 20))
                        prtProc(intRow, 990, cvCharByte(tegArray(lngIdx).FS50230R, 1, 20))

                        intRow = intRow + 1

                        intWork = intWork + 1
                        lngWork = lngWork + tegArray(lngIdx).FS50200R
                        lngTotal = lngTotal + tegArray(lngIdx).FS50200R
                    Next

                    If intWork > 1 Then

                        If keiPrint(strHasBrKey, lngWork, intRow) <> True Then
                            errProc("frmTegPRT-tgMeiPrint", "小計印刷に失敗しました")
                        End If

                    End If

                    intRow = intRow + 1
                    prtProc(intRow, 20, "(◆◇　合計　◇◆")
                    prtProc(intRow, 670, String.Format("{0,11:###,###,##0}", lngTotal) & ")")

                End If

                Cursor.Current = Cursors.Default

                ' Both counters reset only after the grand total is drawn, so the next print or
                ' preview begins at row 0 with page 1.
                lngStartIdx = 0

                lngPageNo = 0

                '通常終了
                Cursor.Current = Cursors.Default
                tgMeiPrint = False

            End If

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Draws the heading for the FS50240R grouping at rows 2 to 4, with a rule at row 5. The title
    ''' suffix depends on whether the first tab of tgTab is selected. Its column X positions line up
    ''' with the data columns that tgMeiPrint draws in that branch.
    ''' </summary>
    Private Sub dayheadPrint(ByVal intPageNo As Integer)

        Dim tmpstr As String            '表題

        tmpstr = "≪　期日別"

        Try

            If tgTab.SelectedIndex = 0 Then
                tmpstr = tmpstr & "未決済手形一覧表　≫"
            Else
                tmpstr = tmpstr & "決済手形一覧表　≫"
            End If

            prtProc(2, 310, tmpstr)
            prtProc(2, 1110, "Page. " & String.Format("{0,2:#0}", intPageNo))

            '見出し印刷
            prtProc(3, 20, Date.Today & "作成")                        '作成日付
            prtProc(3, 150, "【" & Me.cmbTeg.Text & "】")

            prtProc(4, 20, "手形期日")
            prtProc(4, 130, "振出日")
            prtProc(4, 270, "伝票No")
            prtProc(4, 340, "取引先名")
            prtProc(4, 550, "手形No")
            prtProc(4, 730, "金額")
            prtProc(4, 780, "銀行名")
            prtProc(4, 990, "備考")

            prtLine(5, 20, 1180)

        Catch ex As Exception

            Throw

        End Try


    End Sub

    ''' <summary>
    ''' Same heading layout as dayheadPrint, with column captions placed for the FS50070R grouping.
    ''' </summary>
    Private Sub tkheadPrint(ByVal intPageNo As Integer)

        Dim tmpstr As String            '表題

        tmpstr = "≪　取引先別"

        Try

            If tgTab.SelectedIndex = 0 Then
                tmpstr = tmpstr & "未決済手形一覧表　≫"
            Else
                tmpstr = tmpstr & "決済手形一覧表　≫"
            End If

            prtProc(2, 310, tmpstr)
            prtProc(2, 1110, "Page. " & String.Format("{0,2:#0}", intPageNo))

            prtProc(3, 20, Date.Today & "作成")                        '作成日付
            prtProc(3, 150, "【" & Me.cmbTeg.Text & "】")

            prtProc(4, 20, "取引先名")
            prtProc(4, 230, "手形期日")
            prtProc(4, 340, "振出日")
            prtProc(4, 480, "伝票No")
            prtProc(4, 550, "手形No")
            prtProc(4, 730, "金額")
            prtProc(4, 780, "銀行名")
            prtProc(4, 990, "備考")

            prtLine(5, 20, 1180)

        Catch ex As Exception

            Throw

        End Try

    End Sub

    ''' <summary>
    ''' Draws a subtotal on lineCnt, wrapping the label and amount in parentheses. It returns True
    ''' when drawing completes, and any exception propagates to the caller instead of producing
    ''' False.
    ''' </summary>
    Private Function keiPrint(ByVal strBrKey As String, ByVal lngSkei As Long, ByVal lineCnt As Integer) As Boolean

        '合計印刷

        Try

            If Me.opDay.Checked Then
                prtProc(lineCnt, 340, "(" & strBrKey)
            Else
                prtProc(lineCnt, 20, "(□  取引先計  □")
            End If
            prtProc(lineCnt, 670, String.Format("{0,11:###,###,##0}", lngSkei) & ")")

            Return True

        Catch ex As Exception

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Creates a new PrintDocument, chooses paper, font and landscape orientation, and attaches the
    ''' page events before wrapping the document in a preview dialog. It must run before prtProc or
    ''' prtLine are used, since they depend on prtFont.
    ''' </summary>
    Private Function intPrint() As Boolean

        Dim ps As PaperSize
        Dim ind As Object

        Try

            'オブジェクト、インスタンスを生成する
            prtDoc = New PrintDocument

            ps = Nothing

            With prtDoc.PrinterSettings

                ' ind is typed Object, so PaperName is resolved late-bound under Option Strict
                ' Off. The first size whose name contains "B4" anywhere is chosen.
                For Each ind In .PaperSizes

                    If ind.PaperName Like "*B4*" Then
                        ps = ind
                        Exit For
                    End If

                Next

            End With

            ' When no name matched, the printer's default paper size is kept.
            If ps IsNot Nothing Then prtDoc.DefaultPageSettings.PaperSize = ps

            'フォントを設定する
            prtFont = New Font("ＭＳ 明朝", 12)

            '印刷の向き　横向きに設定
            prtDoc.DefaultPageSettings.Landscape = True

            'プリンタ設定
            prtDoc.PrintController = New Drawing.Printing.StandardPrintController

            'イベントハンドラ
            AddHandler prtDoc.PrintPage, AddressOf prtDoc_PrintPage
            AddHandler prtDoc.QueryPageSettings, AddressOf prtPageSet

            prtView = New PrintPreviewDialog

            prtView.Document = prtDoc

            '中央に表示
            prtView.StartPosition = FormStartPosition.CenterParent

            '幅
            prtView.Width = 800
            '高さ
            prtView.Height = 600

            ' Opens the preview at half size.
            prtView.PrintPreviewControl.Zoom = 0.5

            intPrint = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Converts a text row to a Y coordinate: the row number times prtFont's line height on prtObj,
    ''' stored in an Integer. For example, with a line height of h, row 5 is drawn at Y = 5h. Col is
    ''' used directly as the X coordinate.
    ''' </summary>
    Private Sub prtProc(ByVal Row As Integer, ByVal Col As Integer, ByVal printStr As String)

        '印刷

        Dim strRow As Integer

        strRow = 0

        Try

            strRow = (Row * prtFont.GetHeight(prtObj))

            prtObj.DrawString(printStr, prtFont, Brushes.Black, Col, strRow)

        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub prtLine(ByVal Row As Integer, ByVal startCol As Integer, ByVal endCol As Integer)

        Dim strRow As Integer

        strRow = 0

        ' Uses the same row-to-Y formula as prtProc, so a rule at row 5 runs along the top edge of
        ' text row 5.
        strRow = (Row * prtFont.GetHeight(prtObj))

        prtLineDraw(prtObj, Pens.Black, startCol, strRow, endCol, strRow)

    End Sub


    ''' <summary>
    ''' Adds five items to the given ToolStrip in display order: search, a print drop-down holding
    ''' print and preview, Excel, a separator and close. Icons are loaded from the icons folder
    ''' under GetAppPath. Unlike the printing methods, a failure here is reported through errProc
    ''' rather than rethrown.
    ''' </summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)

        'ToolStripの設定

        Try

            With toolStripItemSearch
                .Text = "検索"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/page_find.gif")
            End With

            '追加
            toolStripName.Items.Add(toolStripItemSearch)

            toolStripItemPrint.Text = "印刷"

            toolStripItemPrintPreView.Text = "プレビュー"

            With toolStripDropDownPrint
                .Text = "印刷"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/action_print.gif")
                .DropDownItems.Add(toolStripItemPrint)
                .DropDownItems.Add(toolStripItemPrintPreView)
            End With

            '追加
            toolStripName.Items.Add(toolStripDropDownPrint)

            With toolStripItemExcel
                .Text = "エクセル"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/table.gif")
            End With

            toolStripName.Items.Add(toolStripItemExcel)

            toolStripName.Items.Add(toolStripSep)

            With toolStripItemEnd
                .Text = "閉じる"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif")
            End With

            toolStripName.Items.Add(toolStripItemEnd)

            '==========イベントの追加==========
            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click
            AddHandler toolStripItemPrint.Click, AddressOf toolstripPrintPut_Click
            AddHandler toolStripItemPrintPreView.Click, AddressOf toolstripPrintPreView_Click
            AddHandler toolStripItemExcel.Click, AddressOf toolstripExcel_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click

        Catch ex As Exception
            Call errProc("frmTegPrt-toolStripMenuSet", ex.ToString)
        End Try

    End Sub

End Class
