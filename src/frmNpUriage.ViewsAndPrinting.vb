' Sets up the four ListView grids and the single printing path of the form, and builds the start
' and end dates from the year, month and day combo boxes. intPrint creates the PrintDocument and
' preview dialog and wires the PrintPage handler. prtDoc_PrintPage then stores the page Graphics
' in prtObj and picks a page writer by the selected tab of NpPage. Every writer draws through
' prtProc and prtLine, which turn a text row into a y position from the font height. So prtObj and
' prtFont must both be set before any writer runs.
Option Explicit On
Option Compare Binary

Imports System.Drawing.Printing

Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the headers of all four grids from scratch, so calling it again does not duplicate
    ''' columns. Code that fills rows must add subitems in this same index order. AllowColumnReorder
    ''' only changes the display order, not the SubItems index.
    ''' </summary>
    Private Function viewInt() As Boolean

        Try

            With Me.uriView

                .Columns.Clear()
                ' The column widths below add up to 720
                ' (70+70+30+50+50+40+90+40+40+60+60+60+30+30), which leaves a 5-pixel margin
                ' inside this width.
                .Width = 725
                .View = System.Windows.Forms.View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True

                .Columns.Add("伝票日付", 70, HorizontalAlignment.Right)
                .Columns.Add("得意先名", 70, HorizontalAlignment.Left)
                .Columns.Add("税", 30, HorizontalAlignment.Center)
                .Columns.Add("担当", 50, HorizontalAlignment.Left)
                .Columns.Add("伝票No", 50, HorizontalAlignment.Right)
                .Columns.Add("取引", 40, HorizontalAlignment.Left)
                .Columns.Add("商品名", 90, HorizontalAlignment.Left)
                .Columns.Add("数量", 40, HorizontalAlignment.Right)
                .Columns.Add("単位", 40, HorizontalAlignment.Left)
                .Columns.Add("単価", 60, HorizontalAlignment.Right)
                .Columns.Add("金額", 60, HorizontalAlignment.Right)
                .Columns.Add("粗利", 60, HorizontalAlignment.Right)
                .Columns.Add("課", 30, HorizontalAlignment.Left)
                .Columns.Add("締", 30, HorizontalAlignment.Left)

            End With

            ' The nine columns here also total 720 (70+100+50+50+140+60+75+65+110) against a width
            ' of 725.
            With Me.nyuView
                .Columns.Clear()
                .Width = 725

                .View = System.Windows.Forms.View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True

                .Columns.Add("伝票日付", 70, HorizontalAlignment.Right)
                .Columns.Add("取引先名", 100, HorizontalAlignment.Left)
                .Columns.Add("伝票No", 50, HorizontalAlignment.Right)
                .Columns.Add("区分", 50, HorizontalAlignment.Left)
                .Columns.Add("備考", 140, HorizontalAlignment.Left)
                .Columns.Add("金額", 60, HorizontalAlignment.Right)
                .Columns.Add("手形期日", 75, HorizontalAlignment.Right)
                .Columns.Add("手形No", 65, HorizontalAlignment.Left)
                .Columns.Add("銀行名", 110, HorizontalAlignment.Left)

            End With

            ' This grid is narrower. Its eight columns total 610 (50+120+80+80+60+80+80+60), set
            ' against a width of 615.
            With Me.bunView
                .Columns.Clear()
                .Width = 615
                .View = System.Windows.Forms.View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True

                .Columns.Add("コード", 50, HorizontalAlignment.Left)
                .Columns.Add("分類名", 120, HorizontalAlignment.Left)
                .Columns.Add("日報売上", 80, HorizontalAlignment.Right)
                .Columns.Add("日報粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)
                .Columns.Add("月報売上", 80, HorizontalAlignment.Right)
                .Columns.Add("月報粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)

            End With

            ' The twelve columns total 720. The two blank-titled centered columns each head a
            ' group of sales, gross profit and ratio, so the two groups share the same header
            ' texts.
            With Me.tanView
                .Columns.Clear()
                .Width = 725
                .View = System.Windows.Forms.View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True

                .Columns.Add("コード", 50, HorizontalAlignment.Right)
                .Columns.Add("担当者名", 70, HorizontalAlignment.Left)
                .Columns.Add("", 40, HorizontalAlignment.Center)
                .Columns.Add("売上", 70, HorizontalAlignment.Right)
                .Columns.Add("粗利", 70, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)
                .Columns.Add("", 40, HorizontalAlignment.Center)
                .Columns.Add("売上", 70, HorizontalAlignment.Right)
                .Columns.Add("粗利", 70, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)
                .Columns.Add("売達成", 60, HorizontalAlignment.Right)
                .Columns.Add("粗達成", 60, HorizontalAlignment.Right)

            End With

            ' The function can only return True or throw. Any exception from a grid property is
            ' rethrown unchanged to the caller.
            viewInt = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Joins year, month and day with COMMONMDL.sMark, then passes the joined text through
    ''' COMMONMDL.cnvSeireki. The converted string is what startEnd compares.
    ''' </summary>
    Private Function selDate() As String

        selDate = Me.cmbNen.Text & COMMONMDL.sMark
        selDate = selDate & Me.cmbMonth.Text & COMMONMDL.sMark
        selDate = selDate & Me.cmbDay.Text
        selDate = COMMONMDL.cnvSeireki(selDate)

    End Function

    ''' <summary>
    ''' Same build as selDate, but it reads the "to" combo boxes, so the end date comes from a
    ''' separate set of controls.
    ''' </summary>
    Private Function selEndDate() As String

        selEndDate = Me.cmbToNen.Text & COMMONMDL.sMark
        selEndDate = selEndDate & Me.cmbToMonth.Text & COMMONMDL.sMark
        selEndDate = selEndDate & Me.cmbtoDay.Text
        selEndDate = COMMONMDL.cnvSeireki(selEndDate)

    End Function

    ''' <summary>
    ''' Returns False only when the end date comes before the start date. Equal dates return True.
    ''' </summary>
    Private Function startEnd() As Boolean
        Try
            ' This compares strings ordinally, because of Option Compare Binary, not as dates. The
            ' result follows date order only when both converted strings share one fixed-width
            ' layout.
            If Me.selEndDate < Me.selDate Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Sub prtDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Scaling is applied to the page Graphics before it is stored below, so everything drawn
        ' on this page uses that scale.
        prtScaleSet(sender, e.Graphics)

        Try

            ' prtProc and prtLine draw on prtObj, so it must hold the current page Graphics before
            ' any writer is called.
            prtObj = e.Graphics

            ' NpPage index 0 is the slip totals, 1 and 2 are the detail lists, 3 is the category
            ' summary, and any other index prints the staff summary. HasMorePages takes whatever
            ' the chosen writer returns.
            If Me.NpPage.SelectedIndex = 0 Then
                e.HasMorePages = Me.DenprintMei(in1Dtb, in1Mtb, in2Dtb, in2Mtb)
            ElseIf Me.NpPage.SelectedIndex = 1 Or Me.NpPage.SelectedIndex = 2 Then
                ' For tabs 1 and 2 the data is fetched again and re-prepared with intFunc(False)
                ' each time a page is printed. If either step returns False, only errProc is
                ' called and HasMorePages keeps its default of False, so printing stops after this
                ' page.
                If GetDispData() Then
                    If intFunc(False) Then
                        If Me.NpPage.SelectedIndex = 1 Then
                            e.HasMorePages = Me.uriPrintMei()
                        ElseIf Me.NpPage.SelectedIndex = 2 Then
                            e.HasMorePages = Me.nyuPrintMei()
                        End If
                    Else
                        COMMONMDL.errProc("frmNpUriage-prtDoc_PrintPage", "印刷データ再編成に失敗しました")
                    End If
                Else
                    COMMONMDL.errProc("frmNpUriage-prtDoc_PrintPage", "印刷データ取得に失敗しました")
                End If
            ElseIf Me.NpPage.SelectedIndex = 3 Then
                ' Tabs 3 and 4 print from the npViewBun and npViewTan objects passed in, without
                ' fetching data again.
                e.HasMorePages = Me.bunprintMei(npViewBun)
            Else
                e.HasMorePages = Me.tanprintMei(npViewTan)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Function intPrint() As Boolean

        Try

            ' A new PrintDocument is built on each call, so the handlers below attach only to this
            ' instance.
            Me.prtDoc = New System.Drawing.Printing.PrintDocument()

            Dim paper As PaperSize = Nothing
            Dim paperObj As Object
            With Me.prtDoc.PrinterSettings
                For Each paperObj In .PaperSizes
                    ' Like is case-sensitive here because of Option Compare Binary. The first size
                    ' whose name contains "B4" is used. If none matches, the printer's default
                    ' paper size is kept.
                    If paperObj.PaperName Like "*B4*" Then
                        paper = paperObj
                        Exit For
                    End If
                Next
            End With
            ' Setting a size only when one was found avoids assigning Nothing as the paper size.
            If paper IsNot Nothing Then Me.prtDoc.DefaultPageSettings.PaperSize = paper

            Me.prtFont = New Font("ＭＳ 明朝", 12)
            ' All the writers use column x positions up to about 850, and they rely on this
            ' landscape B4 page being wide enough to hold them.
            Me.prtDoc.DefaultPageSettings.Landscape = True
            ' StandardPrintController prints without the progress dialog that the default
            ' controller shows.
            Me.prtDoc.PrintController = New System.Drawing.Printing.StandardPrintController()

            ' The preview and the actual print both raise PrintPage, so the page writers run once
            ' for the preview and again for the printer.
            AddHandler prtDoc.PrintPage, New PrintPageEventHandler(AddressOf Me.prtDoc_PrintPage)
            AddHandler prtDoc.QueryPageSettings, AddressOf prtPageSet

            Me.prtView = New PrintPreviewDialog()
            Me.prtView.Document = Me.prtDoc
            Me.prtView.StartPosition = FormStartPosition.CenterParent
            Me.prtView.Width = 800
            Me.prtView.Height = 600
            ' A zoom of 0.5 shows the landscape page at half size inside the 800 by 600 dialog.
            Me.prtView.PrintPreviewControl.Zoom = 0.5

            intPrint = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Row is a text line number and Col is a raw x coordinate. The y position is the row times the
    ''' font line height, so with a height of 20 units, row 5 draws at y = 100.
    ''' </summary>
    Private Sub prtProc(ByVal Row As Integer, ByVal Col As Integer, ByVal printStr As String)

        Dim ypos As Integer = 0

        Try

            ypos = CInt(Row * Me.prtFont.GetHeight(prtObj))
            prtObj.DrawString(printStr, Me.prtFont, Brushes.Black, Col, ypos)

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' The line is drawn at the top edge of the given row. A line at row 5 therefore sits directly
    ''' above the text printed at row 5.
    ''' </summary>
    Private Sub prtLine(ByVal Row As Integer, ByVal startCol As Integer, ByVal endCol As Integer)

        Dim ypos As Integer = 0

        ypos = CInt(Row * Me.prtFont.GetHeight(prtObj))
        prtLineDraw(prtObj, Pens.Black, startCol, ypos, endCol, ypos)

    End Sub

    ''' <summary>
    ''' The arrays must hold at least 5 entries for in1 and 9 for in2. in1 index 4 and in2 index 8
    ''' are slip counts and are kept out of the totals.
    ''' </summary>
    Private Function DenprintMei(ByRef in1Dtb() As Long, ByRef in1Mtb() As Long, ByRef in2Dtb() As Long, ByRef in2Mtb() As Long) As Boolean

        Dim i As Integer = 0
        Dim in1Dttl As Long = 0
        Dim in1Mttl As Long = 0
        Dim in2Dttl As Long = 0
        Dim in2Mttl As Long = 0

        Try

            ' The sales total is entry 0 minus entries 1 and 2 plus entry 3. For example, 100000 -
            ' 5000 - 2000 + 7440 = 100440.
            in1Dttl = in1Dtb(0) - in1Dtb(1) - in1Dtb(2) + in1Dtb(3)
            in1Mttl = in1Mtb(0) - in1Mtb(1) - in1Mtb(2) + in1Mtb(3)

            ' The payment total simply adds entries 0 through 7, with no subtraction.
            For i = 0 To 7
                in2Dttl = in2Dttl + in2Dtb(i)
                in2Mttl = in2Mttl + in2Mtb(i)
            Next i

            '1行目
            Cursor.Current = Cursors.WaitCursor
            ' Detail lines use odd rows from 5 to 19, which leaves a blank row between each item.
            Me.prtProc(1, 10, Me.cmbNen.Text & "-" & Me.cmbMonth.Text & "-" & Me.cmbDay.Text)
            Me.prtProc(1, 310, "≪　伝票合計　≫")
            Me.prtProc(3, 290, "【売上】")
            Me.prtProc(3, 690, "【入金】")
            '2行目
            Me.prtProc(4, 280, "日報")
            Me.prtProc(4, 410, "月報")
            Me.prtProc(4, 680, "日報")
            Me.prtProc(4, 810, "月報")
            Me.prtLine(5, 110, 850)
            '3行目
            Me.prtProc(5, 110, "売　上")
            ' The format right-aligns the value in 11 characters with comma grouping. For example,
            ' 1234567 becomes "  1,234,567", and 0 prints as "0".
            Me.prtProc(5, 220, String.Format("{0,11:###,###,##0}", in1Dtb(0)))
            Me.prtProc(5, 350, String.Format("{0,11:###,###,##0}", in1Mtb(0)))
            Me.prtProc(5, 510, "現　金")
            Me.prtProc(5, 620, String.Format("{0,11:###,###,##0}", in2Dtb(0)))
            Me.prtProc(5, 750, String.Format("{0,11:###,###,##0}", in2Mtb(0)))
            '4行目
            Me.prtProc(7, 110, "返　品")
            Me.prtProc(7, 220, String.Format("{0,11:###,###,##0}", in1Dtb(1)))
            Me.prtProc(7, 350, String.Format("{0,11:###,###,##0}", in1Mtb(1)))
            Me.prtProc(7, 510, "小切手")
            Me.prtProc(7, 620, String.Format("{0,11:###,###,##0}", in2Dtb(1)))
            Me.prtProc(7, 750, String.Format("{0,11:###,###,##0}", in2Mtb(1)))
            '5行目
            Me.prtProc(9, 110, "値　引")
            Me.prtProc(9, 220, String.Format("{0,11:###,###,##0}", in1Dtb(2)))
            Me.prtProc(9, 350, String.Format("{0,11:###,###,##0}", in1Mtb(2)))
            Me.prtProc(9, 510, "振　込")
            Me.prtProc(9, 620, String.Format("{0,11:###,###,##0}", in2Dtb(2)))
            Me.prtProc(9, 750, String.Format("{0,11:###,###,##0}", in2Mtb(2)))
            '6行目
            Me.prtProc(11, 510, "手数料")
            Me.prtProc(11, 620, String.Format("{0,11:###,###,##0}", in2Dtb(3)))
            Me.prtProc(11, 750, String.Format("{0,11:###,###,##0}", in2Mtb(3)))
            '7行目
            Me.prtProc(13, 510, "手　形")
            Me.prtProc(13, 620, String.Format("{0,11:###,###,##0}", in2Dtb(4)))
            Me.prtProc(13, 750, String.Format("{0,11:###,###,##0}", in2Mtb(4)))
            '8行目
            Me.prtProc(15, 510, "相　殺")
            Me.prtProc(15, 620, String.Format("{0,11:###,###,##0}", in2Dtb(5)))
            Me.prtProc(15, 750, String.Format("{0,11:###,###,##0}", in2Mtb(5)))
            '9行目
            Me.prtProc(17, 510, "値　引")
            Me.prtProc(17, 620, String.Format("{0,11:###,###,##0}", in2Dtb(6)))
            Me.prtProc(17, 750, String.Format("{0,11:###,###,##0}", in2Mtb(6)))
            '10行目
            Me.prtProc(19, 110, "消費税")
            Me.prtProc(19, 220, String.Format("{0,11:###,###,##0}", in1Dtb(3)))
            Me.prtProc(19, 350, String.Format("{0,11:###,###,##0}", in1Mtb(3)))
            Me.prtProc(19, 510, "調　整")
            Me.prtProc(19, 620, String.Format("{0,11:###,###,##0}", in2Dtb(7)))
            Me.prtProc(19, 750, String.Format("{0,11:###,###,##0}", in2Mtb(7)))
            '11行目
            Me.prtLine(20, 110, 850)
            '12行目
            Me.prtProc(20, 110, "合　計")
            ' The total row shares row 20 with the rule drawn just above it, so the line sits on
            ' top of these figures.
            Me.prtProc(20, 220, String.Format("{0,11:###,###,##0}", in1Dttl))
            Me.prtProc(20, 350, String.Format("{0,11:###,###,##0}", in1Mttl))
            Me.prtProc(20, 510, "合　計")
            Me.prtProc(20, 620, String.Format("{0,11:###,###,##0}", in2Dttl))
            Me.prtProc(20, 750, String.Format("{0,11:###,###,##0}", in2Mttl))
            '13行目
            Me.prtProc(21, 110, "伝票枚数")
            ' Counts use a 3-character field, so 7 becomes "  7". The x positions are shifted
            ' right so the counts line up under the wider amount fields.
            Me.prtProc(21, 290, String.Format("{0,3:##0}", in1Dtb(4)))
            Me.prtProc(21, 420, String.Format("{0,3:##0}", in1Mtb(4)))
            Me.prtProc(21, 510, "伝票枚数")
            Me.prtProc(21, 690, String.Format("{0,3:##0}", in2Dtb(8)))
            Me.prtProc(21, 820, String.Format("{0,3:##0}", in2Mtb(8)))

            Cursor.Current = Cursors.Default
            ' The totals always fit on one page, so False ends the print job after this page.
            Return False


        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
