' Builds a customer ledger workbook in Excel through late-bound COM automation, with one worksheet
' for each qualifying entry of FT10ArrayList. For each entry, uriMeiSet runs before FS50ArrayList
' is read. uriMeiFormat and uriMeiHeader then lay out the sheet, and the row loop writes from row
' 5 on, carrying a running balance and a taxable subtotal. printSetup repeats rows 1 to 3 on each
' page. Excel is shown only when at least one sheet was written; otherwise the Finally block quits
' it.
Imports VB = Microsoft.VisualBasic

Partial Public Class frmtkMoto
    Inherits System.Windows.Forms.Form

    '========================================================================================
    ' 機能      : ＥＸＣＥＬ出力
    ' 返り値    : True=正常 False=異常
    '========================================================================================
    Private Function uriMeisaiExcel(ByRef FT10ArrayList As ArrayList) As Boolean


        ' Starts as a plain Object rather than Nothing, so IsComObject in the Finally block is
        ' False and no COM cleanup runs if the code exits before CreateObject.
        Dim xlApp As Object = New Object
        Dim xlSheets As Object = New Object
        Dim no As Integer
        Dim gk As Long
        Dim g As Long
        Dim zei As Single
        Dim zan As Long
        Dim nasi As Long
        Dim ami As Long
        Dim zeirtsum As Long
        Dim denpSyo As Boolean
        Dim sheetcnt As Integer
        Dim zeikazei As Long

        no = 0
        gk = 0
        g = 1
        zei = 0
        zan = 0
        nasi = 0
        ami = 0
        zeikazei = 0
        denpSyo = False
        sheetcnt = 0
        zeirtsum = 0

        Try
            ' When blnShimePrt rejects the list, no Excel instance is created and the function
            ' still returns True.
            If blnShimePrt(FT10ArrayList) = False Then

                GoTo exit_Renamed
            End If


            ' Alerts stay off until the leftover default sheets have been deleted, so Excel shows
            ' no confirmation prompt for each Delete.
            xlApp = CreateObject("Excel.Application")
            xlApp.Application.DisplayAlerts = False
            With xlApp
                .Workbooks.Add()

                For no = 0 To FT10ArrayList.Count - 1
                    ' AndAlso short-circuits, so motoPrint runs only for entries with a uriCode,
                    ' and uriMeiSet runs only when motoPrint passes; FS50ArrayList is read only
                    ' after that call.
                    If FT10ArrayList(no).uriCode <> Nothing AndAlso motoPrint(FT10ArrayList, no) AndAlso uriMeiSet(True, no) Then

                        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                        ' The first written customer renames the workbook's Sheet1. Each later one
                        ' is added after the last written sheet, and Add makes the new sheet
                        ' active, so the ActiveSheet rename targets it. Position sheetcnt + 1 then
                        ' addresses the current sheet.
                        If sheetcnt = 0 Then
                            .Worksheets("Sheet1").Name = FT10ArrayList(no).uriName
                        Else
                            .Worksheets.Add(after:=.Worksheets(sheetcnt))
                            .ActiveSheet.Name = FT10ArrayList(no).uriName
                        End If

                        ' On a layout failure the error is reported and sheetcnt is not advanced,
                        ' so the loop goes on to the next customer.
                        If uriMeiFormat(xlApp.WorkSheets(sheetcnt + 1)) = False Then

                            errProc("frmtkMoto-uriMeisaiExcel", "ｼｰﾄ定義に失敗しました。")
                        Else

                            ' Rows 1 to 3 are the header area that printSetup repeats, so detail
                            ' rows start at 5; g still equal to 4 means no row has been written to
                            ' this sheet yet.
                            g = 4
                            ' The running balance starts from the entry's urizZan and is printed
                            ' in column 14 after each row.
                            zan = CLng(FT10ArrayList(no).urizZan)
                            With .WorkSheets(sheetcnt + 1)
                                ' 書き込み -----
                                For gk = 0 To FS50ArrayList.Count - 1
                                    ' Records with FS50060R equal to 98 take the Else branch below
                                    ' and become bordered subtotal rows instead of detail rows.
                                    If FS50ArrayList(gk).FS50060R <> 98 Then

                                        If isZei(FS50ArrayList(gk).FS50120R) = False Then
                                            If g = 4 Then
                                                ' The header is written lazily, just before the
                                                ' first non-tax detail row, so it is not written
                                                ' while g is still 4.
                                                If uriMeiHeader(xlApp.WorkSheets(sheetcnt + 1), FT10ArrayList, no, zan) = False Then
                                                    errProc("frmtkMoto-uriMeisaiExcel", "ヘッダー作成に失敗しました。")
                                                End If
                                            End If
                                            g = g + 1
                                            If FS50ArrayList(gk).FS50060R = 1 Then
                                                .Cells(g, 1).Value = FS50ArrayList(gk).FS50030R
                                                .Cells(g, 2).Value = FS50ArrayList(gk).FS50050R
                                                If FS50ArrayList(gk).FS50010R = "1" AndAlso FS50ArrayList(gk).FS50060R = 1 Then
                                                    .Cells(g, 15).Value = FS50ArrayList(gk).FS50230R
                                                End If
                                                ' Resets the taxable subtotal whenever FS50060R is
                                                ' 1; this happens after the row's own columns 1, 2
                                                ' and 15 are filled.
                                                zeirtsum = 0
                                            End If
                                            .Cells(g, 3).Value = FS50ArrayList(gk).FS50060R
                                            If FS50ArrayList(gk).FS50010R = "1" Then
                                                .Cells(g, 4).Value = kName(FS50ArrayList(gk).FS50010R, FS50ArrayList(gk).FS50020R)
                                                If cmpMark(FS50ArrayList(gk).FS50010R, FS50ArrayList(gk).FS50020R) = -1 Then
                                                    .Range(.Cells(g, 11), .Cells(g, 11)).Font.ColorIndex = 3
                                                Else
                                                    .Range(.Cells(g, 11), .Cells(g, 11)).Font.ColorIndex = 1
                                                End If
                                                ' The text format is set before the value so Excel
                                                ' keeps FS50120R as typed instead of converting it
                                                ' to a number.
                                                .Cells(g, 5).NumberFormat = "@"
                                                .Cells(g, 5).Value = FS50ArrayList(gk).FS50120R
                                                .Cells(g, 6).Value = FS50ArrayList(gk).FS50140R
                                                .Cells(g, 7).Value = FS50ArrayList(gk).FS50150R
                                                ' cmpMark acts as a sign factor here and in columns
                                                ' 11 and 14; when it is -1, column 11's font
                                                ' ColorIndex is set to 3 instead of 1.
                                                .Cells(g, 8).Value = Format(cmpMark(FS50ArrayList(gk).FS50010R, FS50ArrayList(gk).FS50020R) * FS50ArrayList(gk).FS50180R, editSu(0))
                                                .Cells(g, 9).Value = FS50ArrayList(gk).FS50160R
                                                .Cells(g, 10).Value = Format(FS50ArrayList(gk).FS50190R, "#####0.00")
                                                .Cells(g, 12).Value = Microsoft.VisualBasic.Left(SyzeiName(FS50ArrayList(gk).FS50170R), 1)
                                                .Cells(g, 11).Value = Format(cmpMark(FS50ArrayList(gk).FS50010R, FS50ArrayList(gk).FS50020R) * FS50ArrayList(gk).FS50200R, "###,##0")
                                                ' Only rows whose FS50170R is "1" feed zeirtsum,
                                                ' signed by cmpMark. For example, amounts 1,000 and
                                                ' 2,000 with factor 1 give 3,000 for the next tax
                                                ' row.
                                                If FS50ArrayList(gk).FS50170R = "1" Then zeirtsum = zeirtsum + cmpMark(FS50ArrayList(gk).FS50010R, FS50ArrayList(gk).FS50020R) * FS50ArrayList(gk).FS50200R
                                            Else
                                                .Cells(g, 4).Value = hName(FS50ArrayList(gk).FS50020R)
                                                .Cells(g, 6).Value = FS50ArrayList(gk).FS50230R
                                                ' For FS50020R "5", each optional field is written
                                                ' only when it is not a single space: FS50140R goes
                                                ' to column 15, FS50120R to column 7 prefixed "No.",
                                                ' and FS50240R to column 11 in parentheses.
                                                If FS50ArrayList(gk).FS50020R = "5" Then
                                                    If FS50ArrayList(gk).FS50140R <> " " Then
                                                        'ｿｰｽがある場合
                                                        With .Range(.Cells(g, 15), .Cells(g, 15))
                                                            .Value = FS50ArrayList(gk).FS50140R
                                                        End With
                                                    End If

                                                    If FS50ArrayList(gk).FS50120R <> " " Then
                                                        'ｿｰｽがある場合
                                                        With .Range(.Cells(g, 7), .Cells(g, 7))
                                                            .Value = "No." & FS50ArrayList(gk).FS50120R
                                                        End With
                                                    End If
                                                    If FS50ArrayList(gk).FS50240R <> " " Then
                                                        'ｿｰｽがある場合
                                                        With .Range(.Cells(g, 11), .Cells(g, 11))
                                                            .Value = "(" & FS50ArrayList(gk).FS50240R & ")"
                                                        End With
                                                    End If
                                                End If
                                                .Range(.Cells(g, 13), .Cells(g, 13)).Font.ColorIndex = 1
                                                .Cells(g, 13).Value = Format(FS50ArrayList(gk).FS50200R, "###,##0")
                                            End If

                                            If FS50ArrayList(gk).FS50010R = "1" Then
                                                ' Type "1" rows add the signed amount and type "2"
                                                ' rows subtract it. For example, a balance of 10,000
                                                ' with a "1" row of 3,000 at factor 1 gives 13,000,
                                                ' and a following "2" row of 5,000 gives 8,000.
                                                zan = zan + cmpMark(FS50ArrayList(gk).FS50010R, FS50ArrayList(gk).FS50020R) * FS50ArrayList(gk).FS50200R
                                            ElseIf FS50ArrayList(gk).FS50010R = "2" Then
                                                zan = zan - FS50ArrayList(gk).FS50200R
                                            End If

                                            .Cells(g, 14).Value = Format(zan, "###,##0")
                                        ElseIf chkDenZei.Checked = True Then
                                            g = g + 1
                                            If FS50ArrayList(gk).FS50200R <> 0 Then
                                                Dim kazeiStr As String
                                                kazeiStr = "(課税対象" & Format(zeirtsum, "#,##0") & ")*"
                                                .Cells(g, 6).Value = kazeiStr
                                                .Cells(g, 11).Value = Format(cmpMark(FS50ArrayList(gk).FS50010R, FS50ArrayList(gk).FS50020R) * FS50ArrayList(gk).FS50200R, "###,##0")
                                            End If
                                        End If
                                    Else
                                        ' Type 98 records with a zero amount produce no row, but
                                        ' they can still trigger the page break below.
                                        If FS50ArrayList(gk).FS50200R <> 0 Then
                                            g = g + 1
                                            With .Range(.Cells(g, 1), .Cells(g, 15))
                                                .Borders(8).LineStyle = 1
                                                .Borders(9).LineStyle = 1
                                            End With
                                            .Cells(g, 6).Value = FS50ArrayList(gk).FS50140R
                                            .Cells(g, 11).Value = Format(FS50ArrayList(gk).FS50200R, "#,##0")

                                            zan = zan + FS50ArrayList(gk).FS50200R

                                            .Cells(g, 14).Value = Format(zan, "#,##0")
                                        End If
                                        ' A break is never set after the last record, which avoids
                                        ' a trailing blank page.
                                        If chkKaipage.Checked = True AndAlso gk < FS50ArrayList.Count - 1 Then
                                            .Rows(g).PageBreak = -4135
                                        End If
                                    End If


                                Next
                                ' g is now the last written row, which bounds the print area to 15
                                ' columns.
                                If printSetup(xlApp.WorkSheets(sheetcnt + 1), "$1:$3", g, 15) = False Then
                                    errProc("frmtkMoto-uriMeisaiExcel", "ページ設定に失敗しました。")
                                End If
                                ' 書き込み完了 ------

                                .Cells(2, 1).Select()
                                ' This styling runs after printSetup, across every used cell, so
                                ' the font size applies to the header as well.
                                .UsedRange.Font.Size = 10
                                .Range(.Cells(1, 15), .Cells(g, 15)).Columns.AutoFit()

                                ' Incremented only after a sheet is fully written, so it counts
                                ' finished sheets and gives the next sheet its insert position.
                                sheetcnt = sheetcnt + 1
                            End With
                        End If
                    End If
                    ' ﾊﾟﾈﾙﾍｯﾀﾞｰのﾌﾟﾛｸﾞﾚｽﾊﾞｰ設定
                    barDisp("得意先元帳", no, FT10ArrayList.Count, Nothing)
                Next
            End With

            ' 「Sheet」削除

            If sheetcnt > 0 Then
                ' Removes the default sheets that Workbooks.Add created and were not renamed; this
                ' runs only when at least one customer sheet exists, because a workbook cannot
                ' lose all of its sheets.
                For Each ws As Object In xlApp.Worksheets
                    If Microsoft.VisualBasic.Left(ws.Name, 5) = "Sheet" Then
                        ws.Delete()
                    End If
                Next

                xlApp.Application.DisplayAlerts = True
                xlApp.Worksheets(1).Select()
                ' Making Excel visible hands the workbook to the user, and the Finally block then
                ' releases the COM reference without quitting.
                xlApp.Visible = True
            End If

            ' ﾊﾟﾈﾙﾍｯﾀﾞｰのﾌﾟﾛｸﾞﾚｽﾊﾞｰ解除
            barDisp(Nothing, 0, 0, "得意先元帳")
            System.Windows.Forms.Cursor.Current = Cursors.Default

exit_Renamed:

            ' Reached both on the early exit and on normal completion, so the caller gets True in
            ' both cases.
            uriMeisaiExcel = True

        Catch ex As Exception

            ' The exception is rethrown to the caller, and the Finally block still runs first.
            Throw

        Finally
            If System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then
                ' An instance that is still hidden means nothing was shown, so it is quit rather
                ' than left running invisibly.
                If xlApp.Visible = False Then
                    xlApp.DisplayAlerts = False
                    xlApp.Quit()
                End If
                ' Releasing the runtime wrapper and forcing a collection lets the Excel process
                ' exit once it has quit, or once the user closes it.
                System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
            End If
            xlApp = Nothing
            GC.Collect()
        End Try

    End Function

End Class
