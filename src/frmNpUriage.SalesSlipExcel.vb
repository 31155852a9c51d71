' Exports a list of sales slip lines to a new Excel workbook through late-bound COM automation. It
' writes one row per non-tax line, a subtotal row for each slip that needs one, and a grand-total
' row at the end. Codes on each line are turned into names using the FT10 and FS41 tables, which
' are loaded once into pairs of parallel ArrayLists. uriFormat and uriHdFunc must succeed before
' any data rows are written from row 4, and printSetup runs after the last row. The workbook is
' then left visible, and only the local COM reference is released.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Partial Public Class frmNpUriage
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Items in FS50ArrayList must keep the lines of one slip (FS50050R) next to each other,
    ''' because a subtotal is emitted each time the slip number changes. The function returns True
    ''' even when sheet definition or header creation fails, in which case errProc is called and no
    ''' data rows are written; any exception is rethrown.
    ''' </summary>
    Private Function uriExcel(ByRef FS50ArrayList As ArrayList) As Boolean

        'ｴｸｾﾙに出力

        Dim objExcel As New Object
        Dim SQL As String
        Dim row As Long

        ' FT10060RCollection holds the full FT10 records and FT10010RCollection only their
        ' FT10010R keys at the same indexes, so IndexOf on the key list gives the index of the
        ' record.
        Dim FT10060RCollection As New ArrayList
        Dim FT10010RCollection As New ArrayList
        Dim unNum As Long
        unNum = 0

        ' Same pairing for FS41: the key list holds FS41010R, and the record list is read for
        ' FS41030R.
        Dim FS41030RCollection As New ArrayList
        Dim FS41010RCollection As New ArrayList
        Dim uncnt As Long
        uncnt = 0

        ' FT10060RNum is reused as the loop index for both table loads and the main loop.
        ' unSyouhi, unSyouhi2, unZei2 and pageCnt are per slip and reset on each slip change,
        ' while unPrice2, unLine and unAll run across all slips for the grand total.
        Dim FT10060RNum As Long
        Dim unNo As Long
        Dim unSyouhi As Long
        Dim unSyouhi2 As Long
        Dim unZei2 As Long
        Dim unPrice2 As Long
        Dim unLine As Long
        Dim unAll As Long
        Dim pageCnt As Integer

        Dim tekiyou As String

        FT10060RNum = 0
        unNo = 0
        unSyouhi = 0
        unSyouhi2 = 0
        unZei2 = 0
        unPrice2 = 0
        unLine = 0
        unAll = 0
        row = 0
        pageCnt = 0

        tekiyou = 0

        Try
            SQL = "select * from FT10 order by FT10010"

            ' If the fetch returns False, the key list stays empty, so every later lookup gives -1
            ' and columns 3 and 4 stay blank.
            If FETCHCLS.fetchFT10(SQL, FT10060RCollection) = True Then
                For FT10060RNum = 0 To FT10060RCollection.Count - 1
                    FT10010RCollection.Add(FT10060RCollection.Item(FT10060RNum).FT10010R)
                Next
            End If
            SQL = Nothing

            SQL = "select * from FS41 order by FS41010"

            ' A failed FS41 fetch likewise leaves column 6 blank on every row.
            If FETCHCLS.fetchFS41(SQL, FS41030RCollection) = True Then
                For FT10060RNum = 0 To FS41030RCollection.Count - 1
                    FS41010RCollection.Add(FS41030RCollection.Item(FT10060RNum).FS41010R)
                Next
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Option Strict Off lets every member of objExcel be resolved at run time, so no
            ' compile-time Excel reference is needed.
            objExcel = CreateObject("Excel.Application")
            With objExcel
                .Workbooks.Add()
                With .Worksheets("Sheet1")
                    .Select()

                    'ヘッダの設定
                    If uriFormat(objExcel.Worksheets("Sheet1")) = False Then
                        ' The loop is skipped, but Excel is still shown and True is still
                        ' returned.
                        Call errProc("frmNpUriage-uriExcel", "ｼｰﾄ定義に失敗しました。")

                        '   見出しとタイトル
                    ElseIf uriHdFunc(objExcel.Worksheets("Sheet1")) = False Then
                        Call errProc("frmNpUriage-uriExcel", "見出し作成に失敗しました。")

                    Else

                        ' Rows 1 to 3 hold the headings and are also the print title rows set
                        ' below.
                        row = 4

                        For FT10060RNum = 0 To FS50ArrayList.Count - 1

                            ' unNo is 0 until the first slip is seen, and a change of slip number
                            ' closes the previous slip.
                            If FS50ArrayList.Item(FT10060RNum).FS50050R <> unNo Then

                                If unNo = 0 Then
                                    unNo = FS50ArrayList.Item(FT10060RNum).FS50050R
                                    ' On the first record, the subtotal and the reset are skipped
                                    ' because all per-slip totals are still zero.
                                    GoTo next_

                                ElseIf (pageCnt > 1) Or unZei2 <> 0 Then

                                    ' This branch runs only when the previous slip wrote more than
                                    ' one row or carried tax. For example, one goods row with no
                                    ' tax line gets no subtotal, while two goods rows, or one row
                                    ' plus tax, get one.
                                    .Cells(row, 11).Value = "(伝票No" & unNo & "計"

                                    If unZei2 <> 0 Then
                                        .Cells(row, 12).Value = "税"
                                        .Cells(row, 13).Value = Format(unZei2, "###,###")
                                    End If

                                    ' -4152 is Excel's xlRight constant, so the tax label and
                                    ' amount are right-aligned.
                                    .Range(.Cells(row, 12), .Cells(row, 13)).HorizontalAlignment = -4152
                                    ' Amount including tax. For example, two lines of 1,000 and
                                    ' 500 with FS50020R "1" plus tax of 150 give 1,650.
                                    .Cells(row, 15).Value = Format(unSyouhi + unZei2, "###,##0")
                                    .Cells(row, 16).Value = Format(unSyouhi2, "###,##0")
                                    .Cells(row, 17).Value = ")"

                                    row = row + 1

                                End If

                                ' Starts fresh totals for the new slip; the current record is then
                                ' handled from next_ onward.
                                unNo = FS50ArrayList.Item(FT10060RNum).FS50050R

                                unSyouhi = 0
                                unSyouhi2 = 0

                                unZei2 = 0
                                pageCnt = 0

                            End If
next_:

                            ' Tax lines are not written as rows. They only add to the slip tax and
                            ' to the grand tax total, and subtract when FS50020R is not "1".
                            If isZei(FS50ArrayList.Item(FT10060RNum).FS50120R) = True Then
                                If FS50ArrayList.Item(FT10060RNum).FS50020R = "1" Then
                                    unZei2 = unZei2 + FS50ArrayList.Item(FT10060RNum).FS50200R
                                    unAll = unAll + FS50ArrayList.Item(FT10060RNum).FS50200R
                                Else
                                    unZei2 = unZei2 - FS50ArrayList.Item(FT10060RNum).FS50200R
                                    unAll = unAll - FS50ArrayList.Item(FT10060RNum).FS50200R

                                End If
                            Else
                                ' Columns 1 to 7 are filled only when FS50060R is 1, so the other
                                ' rows of the slip leave them blank.
                                If FS50ArrayList.Item(FT10060RNum).FS50060R = 1 Then

                                    .Cells(row, 1).Value = FS50ArrayList.Item(FT10060RNum).FS50030R
                                    .Cells(row, 2).NumberFormat = "@"
                                    .Cells(row, 2).Value = FS50ArrayList.Item(FT10060RNum).FS50070R

                                    ' ArrayList.IndexOf compares with Object.Equals, so the code
                                    ' must match the stored key in both value and type.
                                    unNum = FT10010RCollection.IndexOf(FS50ArrayList.Item(FT10060RNum).FS50070R)
                                    If unNum <> -1 Then

                                        '   商品名
                                        .Cells(row, 3).Value = FT10060RCollection.Item(unNum).FT10060R
                                        .Cells(row, 4).Value = zeiName(FT10060RCollection.Item(unNum).FT10160R, False)

                                    End If

                                    .Cells(row, 5).NumberFormat = "@"
                                    .Cells(row, 5).Value = FS50ArrayList.Item(FT10060RNum).FS50080R

                                    ' Same lookup against the FS41 keys; no match leaves column 6
                                    ' empty.
                                    uncnt = FS41010RCollection.IndexOf(FS50ArrayList.Item(FT10060RNum).FS50080R)
                                    If uncnt <> -1 Then
                                        .Cells(row, 6).Value = FS41030RCollection.Item(uncnt).FS41030R
                                    End If

                                    .Cells(row, 7).Value = FS50ArrayList.Item(FT10060RNum).FS50050R
                                End If


                                .Cells(row, 8).Value = FS50ArrayList.Item(FT10060RNum).FS50060R
                                .Cells(row, 9).Value = kName(FS50ArrayList.Item(FT10060RNum).FS50010R, FS50ArrayList.Item(FT10060RNum).FS50020R)

                                .Cells(row, 10).NumberFormat = "@"
                                .Cells(row, 10).Value = FS50ArrayList.Item(FT10060RNum).FS50120R
                                .Cells(row, 11).Value = FS50ArrayList.Item(FT10060RNum).FS50140R
                                ' The value multiplied by cmpMark(FS50010R, FS50020R) is what gets
                                ' displayed here and in columns 15 and 16. The running totals
                                ' below do not use cmpMark.
                                .Cells(row, 12).Value = Format(cmpMark(FS50ArrayList.Item(FT10060RNum).FS50010R, FS50ArrayList.Item(FT10060RNum).FS50020R) * FS50ArrayList.Item(FT10060RNum).FS50180R, editSu(0))
                                .Cells(row, 13).Value = FS50ArrayList.Item(FT10060RNum).FS50160R
                                .Cells(row, 14).Value = Format(FS50ArrayList.Item(FT10060RNum).FS50190R, "#####0.00")

                                ' Columns 15 and 16 are set to red (ColorIndex 3) only when
                                ' FS50010R is "1" and FS50020R is "2" or "3". Black is set
                                ' explicitly otherwise, so no earlier colour can carry over.
                                If FS50ArrayList.Item(FT10060RNum).FS50010R = "1" And (FS50ArrayList.Item(FT10060RNum).FS50020R = "2" Or FS50ArrayList.Item(FT10060RNum).FS50020R = "3") Then
                                    '赤
                                    .Range(.Cells(row, 15), .Cells(row, 16)).Font.ColorIndex = 3
                                Else
                                    '黒
                                    .Range(.Cells(row, 15), .Cells(row, 16)).Font.ColorIndex = 1
                                End If


                                .Cells(row, 15).Value = Format(cmpMark(FS50ArrayList.Item(FT10060RNum).FS50010R, FS50ArrayList.Item(FT10060RNum).FS50020R) * FS50ArrayList.Item(FT10060RNum).FS50200R, "###,##0")
                                .Cells(row, 16).Value = Format(cmpMark(FS50ArrayList.Item(FT10060RNum).FS50010R, FS50ArrayList.Item(FT10060RNum).FS50020R) * FS50ArrayList.Item(FT10060RNum).FS50220R, "###,##0")
                                .Cells(row, 17).Value = SyzeiName(FS50ArrayList.Item(FT10060RNum).FS50170R)
                                tekiyou = FS50ArrayList.Item(FT10060RNum).FS50250R
                                .Cells(row, 18).Value = tekiyou

                                ' Totals add when FS50020R is "1" and subtract for any other
                                ' value. unPrice2 and unLine carry the same amounts into the grand
                                ' total.
                                If FS50ArrayList.Item(FT10060RNum).FS50020R = "1" Then
                                    unSyouhi = unSyouhi + FS50ArrayList.Item(FT10060RNum).FS50200R
                                    unSyouhi2 = unSyouhi2 + FS50ArrayList.Item(FT10060RNum).FS50220R

                                    unPrice2 = unPrice2 + FS50ArrayList.Item(FT10060RNum).FS50200R
                                    unLine = unLine + FS50ArrayList.Item(FT10060RNum).FS50220R

                                Else
                                    unSyouhi = unSyouhi - FS50ArrayList.Item(FT10060RNum).FS50200R
                                    unSyouhi2 = unSyouhi2 - FS50ArrayList.Item(FT10060RNum).FS50220R

                                    unPrice2 = unPrice2 - FS50ArrayList.Item(FT10060RNum).FS50200R
                                    unLine = unLine - FS50ArrayList.Item(FT10060RNum).FS50220R

                                End If


                                ' pageCnt counts only the rows written for the current slip, and
                                ' it decides whether a subtotal is needed. Tax lines never raise
                                ' it.
                                row = row + 1
                                pageCnt = pageCnt + 1
                            End If

                            ' Updated for every input record, tax lines included.
                            barDisp("売上伝票モニタ", FT10060RNum, FS50ArrayList.Count, Nothing)    ' ﾌﾟﾛｸﾞﾚｽﾊﾞｰ

                        Next FT10060RNum

                        ' Closes the last slip, which has no later slip change to trigger it,
                        ' using the same condition and layout as inside the loop.
                        If pageCnt > 1 Or unZei2 <> 0 Then

                            .Cells(row, 11).Value = "(伝票No" & unNo & "計"
                            .Range(.Cells(row, 12), .Cells(row, 13)).HorizontalAlignment = -4152

                            If unZei2 <> 0 Then
                                .Cells(row, 12).Value = "税"
                                .Cells(row, 13).Value = Format(unZei2, "###,###")
                            End If


                            .Cells(row, 15).Value = Format(unSyouhi + unZei2, "###,##0")
                            .Cells(row, 16).Value = Format(unSyouhi2, "###,##0")
                            .Cells(row, 17).Value = ")"


                            row = row + 1

                        End If

                        '   総合計

                        .Range(.Cells(row, 1), .Cells(row, 18)).Borders(8).LineStyle = 1

                        ' Grand-total row, with a top border (Borders(8)) drawn before it and a
                        ' bottom border (Borders(9)) drawn after it.
                        .Cells(row, 11).Value = "(◆◇　合計　◇◆"

                        .Range(.Cells(row, 12), .Cells(row, 13)).HorizontalAlignment = -4152

                        .Cells(row, 12).Value = "税"
                        ' "###,###" prints nothing when the total tax is zero, unlike the
                        ' "###,##0" used on the amount columns.
                        .Cells(row, 13).Value = Format(unAll, "###,###")

                        .Range(.Cells(row, 14), .Cells(row, 14)).HorizontalAlignment = -4152

                        ' All signed line amounts plus all tax; column 16 is the FS50220R sum
                        ' without tax.
                        .Cells(row, 15).Value = Format(unPrice2 + unAll, "###,##0")
                        .Cells(row, 16).Value = Format(unLine, "###,##0")
                        .Cells(row, 17).Value = ")"

                        .Range(.Cells(row, 1), .Cells(row, 18)).Borders(9).LineStyle = 1

                        ' Sets rows 1 to 3 as print titles. A failure is reported, but the sheet
                        ' is still shown.
                        If Not printSetup(objExcel.Worksheets("Sheet1"), "$1:$3", 0, 0) Then
                            Call errProc("frmNpUriage-uriExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                        End If

                        ' Done after all writes so that subtotal and total rows get the same font
                        ' size.
                        .UsedRange.Font.Size = 10
                        .Cells(4, 1).Select()
                        barDisp(Nothing, 0, 0, "売上伝票モニタ")

                    End If
                End With

                ' The cursor is restored before the workbook becomes visible.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default '   値を返す場合はマウスカーソルを元に戻す
                .Visible = True
            End With

            Return True

        Catch ex As Exception
            ' The original stack trace is kept, and the Finally block still runs.
            Throw
        Finally
            ' Only the top-level reference is released, and Excel stays open for the user. The
            ' intermediate COM objects from chained calls such as Workbooks and Cells are not
            ' released one by one, so GC.Collect lets the runtime reclaim them.
            If System.Runtime.InteropServices.Marshal.IsComObject(objExcel) Then Marshal.ReleaseComObject(objExcel)
            objExcel = Nothing
            GC.Collect()
        End Try

    End Function

End Class
