' Builds a one-sheet Excel workbook through late-bound COM automation, with day and month slip
' totals side by side: a sales block from in1Dtb/in1Mtb and a receipts block from in2Dtb/in2Mtb,
' each ending in a totals row and a slip-count row. Totals are computed before Excel starts. The
' sheet is then formatted by gkFormat, filled cell by cell, made visible and passed to printSetup,
' with barDisp called once at the start and once at the end. Exceptions are rethrown to the
' caller, and the Finally block releases the Excel reference on both paths.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' rtn becomes True only when the Try block runs to its end, after page setup; any exception
    ''' propagates through the rethrow instead of producing a return value.
    ''' </summary>
    Private Function gkExcel() As Boolean
        Dim XL As Object = New Object
        Dim rtn As Boolean
        Dim uri1 As Long
        Dim genk As Long
        Dim sousai As Long
        Dim nyuk As Long
        Dim y As Integer
        uri1 = 0
        genk = 0
        sousai = 0
        nyuk = 0
        y = 0
        Try
            ' Net sales adds indices 0 and 3 and subtracts 1 and 2; for example 100000 - 5000 -
            ' 2000 + 8000 = 101000. Index 4 holds the slip count, so it is left out of the sum and
            ' written to row 13.
            uri1 = in1Dtb(0) - in1Dtb(1) - in1Dtb(2) + in1Dtb(3)
            genk = in1Mtb(0) - in1Mtb(1) - in1Mtb(2) + in1Mtb(3)
            ' Indices 0 to 7 of the in2 arrays fill rows 4 to 11 and are all summed: sousai gets
            ' the day column and nyuk the month column. Index 8 is the count and is not summed.
            For y = 0 To 7
                sousai = sousai + in2Dtb(y)
                nyuk = nyuk + in2Mtb(y)
            Next y
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' XL starts as a plain Object, so if CreateObject fails, IsComObject in Finally is
            ' False and the release is skipped.
            XL = CreateObject("Excel.Application")
            barDisp("伝票合計", 0, 0, Nothing)
            With XL
                .Workbooks.Add()
                With .Worksheets("Sheet1")
                    .Select()
                    ' When gkFormat returns False, errProc reports it and no cells are filled, but
                    ' the empty workbook is still shown and page setup is still tried.
                    If Not gkFormat(XL.Worksheets("Sheet1")) Then
                        errProc("frmNpUriage-gkPrint", "ｼｰﾄ定義に失敗しました。")
                    Else
                        With .Range(.Cells(1, 3), .Cells(1, 4))
                            .MergeCells = True
                            .HorizontalAlignment = -4108
                        End With
                        ' Row 1 holds the selected date in A1 and the title in the merged C1:D1.
                        .Cells(1, 1).Value = selDate()
                        .Cells(1, 3).Value = "伝票合計"
                        ' Row 2 puts merged headings over columns A to C (sales) and D to F
                        ' (receipts), with lines on the top and bottom edges of A2:F2.
                        With .Range(.Cells(2, 1), .Cells(2, 3))
                            .MergeCells = True
                            .HorizontalAlignment = -4108
                        End With
                        .Cells(2, 1).Value = "売上"
                        With .Range(.Cells(2, 4), .Cells(2, 6))
                            .MergeCells = True
                            .HorizontalAlignment = -4108
                        End With
                        With .Range(.Cells(2, 1), .Cells(2, 6))
                            .Borders(8).LineStyle = 1
                            .Borders(9).LineStyle = 1
                        End With
                        .Cells(2, 4).Value = "入金"
                        .Range(.Cells(3, 2), .Cells(3, 6)).HorizontalAlignment = -4108
                        .Cells(3, 2).Value = "日報"
                        .Cells(3, 3).Value = "月報"
                        .Cells(3, 5).Value = "日報"
                        .Cells(3, 6).Value = "月報"
                        .Cells(4, 1).Value = "売上"
                        ' Amounts are written as strings formatted with "###,##0", so 1234567
                        ' becomes "1,234,567" and zero shows as "0".
                        .Cells(4, 2).Value = VB.Format(in1Dtb(0), "###,##0")
                        .Cells(4, 3).Value = VB.Format(in1Mtb(0), "###,##0")
                        .Cells(5, 1).Value = "返品"
                        .Cells(5, 2).Value = VB.Format(in1Dtb(1), "###,##0")
                        .Cells(5, 3).Value = VB.Format(in1Mtb(1), "###,##0")
                        .Cells(6, 1).Value = "値引"
                        .Cells(6, 2).Value = VB.Format(in1Dtb(2), "###,##0")
                        .Cells(6, 3).Value = VB.Format(in1Mtb(2), "###,##0")
                        ' Index 3 goes to row 10, leaving rows 7 to 9 empty in columns B and C, so
                        ' the bottom of the sales block lines up with the eight-row receipts
                        ' block.
                        .Cells(10, 1).Value = "消費税"
                        .Cells(10, 2).Value = VB.Format(in1Dtb(3), "###,##0")
                        .Cells(10, 3).Value = VB.Format(in1Mtb(3), "###,##0")
                        .Cells(4, 4).Value = "現金"
                        .Cells(4, 5).Value = VB.Format(in2Dtb(0), "###,##0")
                        .Cells(4, 6).Value = VB.Format(in2Mtb(0), "###,##0")
                        .Cells(5, 4).Value = "小切手"
                        .Cells(5, 5).Value = VB.Format(in2Dtb(1), "###,##0")
                        .Cells(5, 6).Value = VB.Format(in2Mtb(1), "###,##0")
                        .Cells(6, 4).Value = "振込"
                        .Cells(6, 5).Value = VB.Format(in2Dtb(2), "###,##0")
                        .Cells(6, 6).Value = VB.Format(in2Mtb(2), "###,##0")
                        .Cells(7, 4).Value = "手数料"
                        .Cells(7, 5).Value = VB.Format(in2Dtb(3), "###,##0")
                        .Cells(7, 6).Value = VB.Format(in2Mtb(3), "###,##0")
                        .Cells(8, 4).Value = "手形"
                        .Cells(8, 5).Value = VB.Format(in2Dtb(4), "###,##0")
                        .Cells(8, 6).Value = VB.Format(in2Mtb(4), "###,##0")
                        .Cells(9, 4).Value = "相殺"
                        .Cells(9, 5).Value = VB.Format(in2Dtb(5), "###,##0")
                        .Cells(9, 6).Value = VB.Format(in2Mtb(5), "###,##0")
                        .Cells(10, 4).Value = "値引"
                        .Cells(10, 5).Value = VB.Format(in2Dtb(6), "###,##0")
                        .Cells(10, 6).Value = VB.Format(in2Mtb(6), "###,##0")
                        .Cells(11, 4).Value = "調整"
                        .Cells(11, 5).Value = VB.Format(in2Dtb(7), "###,##0")
                        .Cells(11, 6).Value = VB.Format(in2Mtb(7), "###,##0")
                        ' Row 12 shows the totals computed before Excel started; column D has no
                        ' total.
                        .Range(.Cells(12, 1), .Cells(12, 6)).Borders(8).LineStyle = 1
                        .Cells(12, 1).Value = "【合計】"
                        .Cells(12, 2).Value = VB.Format(uri1, "###,##0")
                        .Cells(12, 3).Value = VB.Format(genk, "###,##0")
                        .Cells(12, 5).Value = VB.Format(sousai, "###,##0")
                        .Cells(12, 6).Value = VB.Format(nyuk, "###,##0")
                        .Range(.Cells(13, 1), .Cells(13, 6)).Borders(9).LineStyle = 1
                        .Cells(13, 1).Value = "(伝票枚数)"
                        .Cells(13, 2).Value = VB.Format(in1Dtb(4), "###,##0")
                        .Cells(13, 3).Value = VB.Format(in1Mtb(4), "###,##0")
                        .Cells(13, 5).Value = VB.Format(in2Dtb(8), "###,##0")
                        .Cells(13, 6).Value = VB.Format(in2Mtb(8), "###,##0")
                        ' This runs after every write so the font size reaches each filled cell.
                        .UsedRange.Font.Size = 10
                    End If
                End With
                ' The workbook is left open and visible for the user; it is not saved, and Excel
                ' is not closed.
                .Visible = True
            End With
            'ページ設定
            If Not printSetup(XL.Worksheets("Sheet1"), "$1:$2", 0, 0) Then
                errProc("frmNpUriage-gkPrint", "ﾍﾟｰｼﾞ設定に失敗しました。")
            End If
            ' This closing call passes the same title as the opening call, so the two mark the
            ' start and end of the job.
            barDisp(Nothing, 0, 0, "伝票合計")
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            rtn = True
        Catch ex As System.Exception
            Throw
        Finally
            ' Only the Application reference is released here; GC.Collect lets the runtime reclaim
            ' the intermediate COM wrappers created by the chained Workbooks, Worksheets and Range
            ' calls.
            If System.Runtime.InteropServices.Marshal.IsComObject(XL) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(XL)
            XL = Nothing
            GC.Collect()
        End Try
        gkExcel = rtn
    End Function
End Class
