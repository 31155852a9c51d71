' Writes a list of purchase records (FS50ArrayList) into a new, visible Excel workbook as a
' slip-by-slip report. It first loads the FS10 lookup table to fill name and tax columns.
' shiFormat and shiHdFunc must succeed on Sheet1 before any data row is written from row 4.
' Consecutive records with the same FS50050R form one slip, which may get a subtotal row. A
' grand-total row follows the last slip, and the Excel COM reference is released whatever the
' outcome.
Imports VB = Microsoft.VisualBasic

Partial Public Class frmNpShiire
    Inherits System.Windows.Forms.Form

#Region "Excel出力関連"
    ''' <summary>
    ''' Returns True whenever no exception occurs, including when shiFormat or shiHdFunc fails and
    ''' errProc has only reported it. Any exception is rethrown after the Finally block runs.
    ''' </summary>
    Private Function shiExcel(ByRef FS50ArrayList As ArrayList) As Boolean
        Dim FS10ArrayList, codeArrayList As ArrayList
        Dim idx, lp As Long
        Dim meiCnt As Integer
        ' denKin and denZei are per-slip running totals and are reset at each slip change. totKin
        ' and totZei are running totals over all records. gyo is the next sheet row to write.
        Dim denNo, denKin, denZei, totKin, gyo, wkLng, totZei As Long
        Dim xlApp As Object = New Object
        Dim biko As String
        Dim sqlStr As String = Nothing

        FS10ArrayList = New ArrayList
        codeArrayList = New ArrayList
        idx = 0
        lp = 0
        denNo = 0
        denKin = 0
        denZei = 0
        totKin = 0
        totZei = 0
        wkLng = 0
        gyo = 0
        meiCnt = 0
        biko = CStr(0)

        Try
            sqlStr = "select * from FS10 order by FS10010"
            ' codeArrayList holds only the FS10010R values, in the same order as FS10ArrayList, so
            ' an IndexOf position in it also indexes FS10ArrayList. If the fetch fails, both lists
            ' stay empty and every lookup below returns -1.
            If FETCHCLS.fetchFS10(sqlStr, FS10ArrayList) Then
                For lp = 0 To FS10ArrayList.Count - 1
                    codeArrayList.Add(FS10ArrayList(lp).FS10010R)
                Next
            End If

            Cursor.Current = Cursors.WaitCursor
            ' Late-bound automation: every member of xlApp and xlSheet is resolved at run time, so
            ' a misspelled member only fails when that line executes.
            xlApp = CreateObject("Excel.Application")
            With xlApp
                .Workbooks.Add()
                Dim xlSheet As Object = .Worksheets("Sheet1")
                xlSheet.Select()

                If Not shiFormat(xlApp.Worksheets("Sheet1")) Then
                    COMMONMDL.errProc("frmNpShiire-shiExcel", "ｼｰﾄ定義に失敗しました。")
                Else
                    If Not shiHdFunc(xlApp.Worksheets("Sheet1")) Then
                        COMMONMDL.errProc("frmNpShiire-shiExcel", "見出し作成に失敗しました。")
                    Else
                        ' Rows 1 to 3 are left to the heading written by shiHdFunc.
                        gyo = 4
                        For lp = 0 To FS50ArrayList.Count - 1
                            ' Slips are detected only by a change in FS50050R from the previous
                            ' record, so records must already be grouped by slip number. denNo
                            ' starts at 0, so the first record just adopts its slip number and
                            ' emits no subtotal.
                            If FS50ArrayList(lp).FS50050R <> denNo Then
                                If denNo = 0 Then
                                    denNo = FS50ArrayList(lp).FS50050R
                                Else
                                    ' A subtotal row is written only if the slip had more than one
                                    ' printed line or a nonzero tax. Example: two lines of 1000
                                    ' and 500 plus a tax record of 150 give 税 150 and a total of
                                    ' 1650. A single 1000 line with no tax gets no subtotal row.
                                    If meiCnt > 1 Or Not (denZei = 0) Then
                                        xlSheet.Cells(gyo, 9).Value = "(伝票No" & denNo & "計"
                                        ' -4152 is Excel's right-alignment constant.
                                        xlSheet.Range(xlSheet.Cells(gyo, 11), xlSheet.Cells(gyo, 13)).HorizontalAlignment = -4152
                                        If denZei <> 0 Then
                                            xlSheet.Cells(gyo, 11).Value = "税"
                                            xlSheet.Cells(gyo, 12).Value = Format(denZei, "###,###")
                                        End If
                                        xlSheet.Cells(gyo, 13).Value = Format(denKin + denZei, "###,##0")
                                        xlSheet.Cells(gyo, 14).Value = ")"
                                        gyo = gyo + 1
                                    End If
                                    denNo = FS50ArrayList(lp).FS50050R
                                    denKin = 0
                                    denZei = 0
                                    meiCnt = 0
                                End If
                            End If

                            ' Records whose FS50120R isZei accepts are not printed. They only add
                            ' to the slip and grand tax totals, with a positive sign when FS50020R
                            ' is "1" and a negative sign otherwise.
                            If COMMONMDL.isZei(FS50ArrayList(lp).FS50120R) Then
                                If FS50ArrayList(lp).FS50020R = "1" Then
                                    denZei = denZei + FS50ArrayList(lp).FS50200R
                                    totZei = totZei + FS50ArrayList(lp).FS50200R
                                Else
                                    denZei = denZei - FS50ArrayList(lp).FS50200R
                                    totZei = totZei - FS50ArrayList(lp).FS50200R
                                End If
                            Else
                                ' Columns 1 to 5, the slip-level fields, are filled only on the
                                ' line whose FS50060R is 1. Later lines of the same slip leave
                                ' them blank.
                                If FS50ArrayList(lp).FS50060R = 1 Then
                                    xlSheet.Cells(gyo, 1).Value = FS50ArrayList(lp).FS50030R
                                    xlSheet.Cells(gyo, 2).NumberFormat = "@"
                                    xlSheet.Cells(gyo, 2).Value = FS50ArrayList(lp).FS50070R
                                    idx = codeArrayList.IndexOf(FS50ArrayList(lp).FS50070R)
                                    ' When no FS10 entry matches FS50070R, columns 3 and 4 stay
                                    ' empty.
                                    If idx <> -1 Then
                                        xlSheet.Cells(gyo, 3).Value = FS10ArrayList(idx).FS10060R
                                        xlSheet.Cells(gyo, 4).Value = COMMONMDL.zeiName(FS10ArrayList(idx).FS10160R, False)
                                    End If
                                    xlSheet.Cells(gyo, 5).Value = FS50ArrayList(lp).FS50050R
                                End If
                                xlSheet.Cells(gyo, 6).Value = FS50ArrayList(lp).FS50060R
                                xlSheet.Cells(gyo, 7).Value = COMMONMDL.kName(FS50ArrayList(lp).FS50010R, FS50ArrayList(lp).FS50020R)
                                xlSheet.Cells(gyo, 8).NumberFormat = "@"
                                xlSheet.Cells(gyo, 8).Value = FS50ArrayList(lp).FS50120R
                                xlSheet.Cells(gyo, 9).Value = FS50ArrayList(lp).FS50140R
                                ' The printed quantity and amount take their sign from cmpMark.
                                ' The running totals take their sign from FS50020R alone.
                                xlSheet.Cells(gyo, 10).Value = Format(COMMONMDL.cmpMark(FS50ArrayList(lp).FS50010R, FS50ArrayList(lp).FS50020R) * FS50ArrayList(lp).FS50180R, COMMONMDL.editSu(0))
                                xlSheet.Cells(gyo, 11).Value = FS50ArrayList(lp).FS50160R
                                xlSheet.Cells(gyo, 12).Value = Format(FS50ArrayList(lp).FS50190R, "#####0.00")
                                ' The amount cell is coloured red (ColorIndex 3) for this
                                ' FS50010R/FS50020R combination and black otherwise. The colour is
                                ' set explicitly on every row.
                                If FS50ArrayList(lp).FS50010R = "1" And (FS50ArrayList(lp).FS50020R = "2" Or FS50ArrayList(lp).FS50020R = "3") Then
                                    xlSheet.Range(xlSheet.Cells(gyo, 13), xlSheet.Cells(gyo, 13)).Font.ColorIndex = 3
                                Else
                                    xlSheet.Range(xlSheet.Cells(gyo, 13), xlSheet.Cells(gyo, 13)).Font.ColorIndex = 1
                                End If
                                xlSheet.Cells(gyo, 13).Value = Format(COMMONMDL.cmpMark(FS50ArrayList(lp).FS50010R, FS50ArrayList(lp).FS50020R) * FS50ArrayList(lp).FS50200R, "###,##0")
                                xlSheet.Cells(gyo, 14).Value = COMMONMDL.SyzeiName(FS50ArrayList(lp).FS50170R)
                                biko = FS50ArrayList(lp).FS50250R
                                xlSheet.Cells(gyo, 15).Value = biko
                                If FS50ArrayList(lp).FS50020R = "1" Then
                                    denKin = denKin + FS50ArrayList(lp).FS50200R
                                    totKin = totKin + FS50ArrayList(lp).FS50200R
                                Else
                                    denKin = denKin - FS50ArrayList(lp).FS50200R
                                    totKin = totKin - FS50ArrayList(lp).FS50200R
                                End If
                                gyo = gyo + 1
                                meiCnt = meiCnt + 1
                            End If
                            ' Updates the progress display after every record, tax records
                            ' included.
                            COMMONMDL.barDisp("仕入伝票モニタ", lp, FS50ArrayList.Count, Nothing)
                        Next

                        ' Closes the last slip with the same rule as at a slip change. The loop
                        ' only emits a subtotal when the next slip begins.
                        If meiCnt > 1 Or Not (denZei = 0) Then
                            xlSheet.Cells(gyo, 9).Value = "(伝票No" & denNo & "計"
                            xlSheet.Range(xlSheet.Cells(gyo, 11), xlSheet.Cells(gyo, 13)).HorizontalAlignment = -4152
                            If denZei <> 0 Then
                                xlSheet.Cells(gyo, 11).Value = "税"
                                xlSheet.Cells(gyo, 12).Value = Format(denZei, "###,###")
                            End If
                            xlSheet.Cells(gyo, 13).Value = Format(denKin + denZei, "###,##0")
                            xlSheet.Cells(gyo, 14).Value = ")"
                            gyo = gyo + 1
                        End If

                        ' Borders(8) and Borders(9) are the top and bottom edges of the row, and
                        ' LineStyle 1 is a continuous line. Together they frame the grand-total
                        ' row.
                        xlSheet.Range(xlSheet.Cells(gyo, 1), xlSheet.Cells(gyo, 15)).Borders(8).LineStyle = 1
                        xlSheet.Cells(gyo, 9).Value = "(◆◇　合計　◇◆"
                        xlSheet.Range(xlSheet.Cells(gyo, 11), xlSheet.Cells(gyo, 13)).HorizontalAlignment = -4152
                        xlSheet.Cells(gyo, 11).Value = "税"
                        ' Unlike a slip subtotal, the grand total always shows the tax cells, even
                        ' when totZei is 0.
                        xlSheet.Cells(gyo, 12).Value = Format(totZei, "###,###")
                        xlSheet.Range(xlSheet.Cells(gyo, 13), xlSheet.Cells(gyo, 13)).HorizontalAlignment = -4152
                        xlSheet.Cells(gyo, 13).Value = Format(totKin + totZei, "###,##0")
                        xlSheet.Cells(gyo, 14).Value = ")"
                        xlSheet.Range(xlSheet.Cells(gyo, 1), xlSheet.Cells(gyo, 15)).Borders(9).LineStyle = 1

                        ' Passes the range of rows 1 to 3 along with the sheet to printSetup. A
                        ' failure is only reported, and the workbook is still shown.
                        If Not COMMONMDL.printSetup(xlApp.Worksheets("Sheet1"), "$1:$3", 0, 0) Then
                            COMMONMDL.errProc("frmNpShiire-uriExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                        End If
                        ' The font size is set after all writing so that it covers every used
                        ' cell, the totals rows included.
                        xlSheet.UsedRange.Font.Size = 10
                        xlSheet.Cells(4, 1).Select()
                        COMMONMDL.barDisp(Nothing, 0, 0, "仕入伝票モニタ")
                    End If
                End If

                xlSheet = Nothing
                Cursor.Current = Cursors.Default
                ' Excel is made visible and left open for the user. Only this process's COM
                ' reference is released below.
                .Visible = True
            End With
            Return True
        Catch ex As Exception
            Throw
        Finally
            ' ReleaseComObject is guarded by IsComObject because xlApp is a plain Object when
            ' CreateObject did not succeed. GC.Collect then lets any remaining runtime callable
            ' wrappers be finalized.
            If System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
            xlApp = Nothing
            GC.Collect()
        End Try
    End Function
#End Region                                 'Excel出力関連
End Class
