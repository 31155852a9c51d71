' Builds a supplier ledger workbook in Excel through late-bound COM automation, with one worksheet
' for each entry of the passed list that passes blnKaiPrt, motoPrint and shMeiSet. For each such
' sheet, shMeiFormat formats it, shMeiHeader writes the header once, and the loop over the form's
' FS50ArrayList writes detail, slip tax and total rows while carrying a running balance into
' column 14. Sheets are named from kaiName and leftover default sheets are deleted. Excel is shown
' only if at least one sheet was finished; otherwise the Finally block quits it.
Imports HiLinkClass
Imports System.Drawing.Printing

Partial Public Class frmshMoto
#Region "表計算 Module"
    ''' <summary>
    ''' Returns True whenever it completes, including when blnKaiPrt rejects the list and nothing is
    ''' built; any exception is rethrown after the Finally block has handled the Excel instance.
    ''' </summary>
    Private Function shMeisaiExcel(ByRef FS10ArrayList As ArrayList) As Boolean
        ' Starts as a plain Object so that the Finally block's IsComObject test is False when
        ' Excel was never created.
        Dim ExcelApp As Object = New Object
        Dim ExcelWorkBooks As Object = New Object
        Dim i As Integer = 0
        Dim fs50Cnt As Long = 0
        ' Row pointer on the current sheet; it is reset to 4 per sheet and each written row first
        ' increments it, so data starts on row 5 below the three header rows.
        Dim worksheetCnt As Long = 1
        Dim kType As Single = 0
        Dim RetuCnt As Long = 0
        Dim meisaiCnt As Long = 0
        Dim kRowMeisai As Long = 0
        Dim yTotal As Long = 0
        Dim blnKaipage As Boolean = False
        Dim shCnt As Integer = 0
        ' Sum of the signed amounts of tax class "1" lines since the last line with FS50060R = 1,
        ' printed on the slip tax row.
        Dim zeikomi As Long = 0
        Try
            If blnKaiPrt(FS10ArrayList) = True Then
                ExcelApp = CreateObject("Excel.Application")
                ' Alerts stay off while building so renaming and deleting sheets never prompts;
                ' they are turned back on only once the workbook is shown.
                ExcelApp.Application.DisplayAlerts = False
                With ExcelApp
                    .Workbooks.Add()
                    For i = 0 To FS10ArrayList.Count - 1
                        ' Entries without kaiCode get no sheet but still advance the progress bar.
                        If FS10ArrayList.Item(i).kaiCode <> Nothing Then     'Ｍ検＆入庫のみとする
                            If motoPrint(FS10ArrayList, i) = True Then
                                If shMeiSet(True, i) = True Then
                                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                                    ' The first sheet reuses the default Sheet1; later ones are
                                    ' inserted after sheet number shCnt, so finished sheets sit at
                                    ' positions 1 to shCnt in list order.
                                    If shCnt = 0 Then
                                        .Worksheets("Sheet1").Name = FS10ArrayList.Item(i).kaiName
                                    Else
                                        .Worksheets.Add(after:=.Worksheets(shCnt))
                                        .ActiveSheet.Name = FS10ArrayList.Item(i).kaiName
                                    End If
                                    ' On a format failure the error is reported, the entry's rows
                                    ' are skipped and shCnt is not advanced.
                                    If shMeiFormat(ExcelApp.WorkSheets(shCnt + 1)) = False Then
                                        errProc("frmshMoto-shMeisaiExcel", "ｼｰﾄ定義に失敗しました。")
                                    Else
                                        worksheetCnt = 4

                                        ' Opening balance; the detail and total rows below update
                                        ' it and print it in column 14.
                                        RetuCnt = FS10ArrayList.Item(i).kaizZan
                                        With .WorkSheets(shCnt + 1)
                                            For fs50Cnt = 0 To FS50ArrayList.Count - 1
                                                ' FS50060R = 98 marks a total record; every other
                                                ' value is a detail or tax line.
                                                If FS50ArrayList.Item(fs50Cnt).FS50060R <> 98 Then
                                                    ' isZei on the item number separates slip tax lines
                                                    ' from goods and expense lines.
                                                    If isZei(FS50ArrayList.Item(fs50Cnt).FS50120R) = False Then
                                                        'ヘッダー作成
                                                        If worksheetCnt = 4 Then
                                                            ' Runs only while the row pointer is still 4, i.e.
                                                            ' before the first detail line; a sheet with only
                                                            ' tax or total lines gets no header.
                                                            If shMeiHeader(ExcelApp.WorkSheets(shCnt + 1), FS10ArrayList, i, RetuCnt) = False Then
                                                                errProc("frmshMoto-shMeisaiExcel", "ヘッダー作成に失敗しました。")
                                                            End If
                                                        End If
                                                        worksheetCnt += 1
                                                        ' FS50060R = 1 begins a slip: date and slip number
                                                        ' are written once and the taxable subtotal
                                                        ' restarts.
                                                        If FS50ArrayList.Item(fs50Cnt).FS50060R = 1 Then
                                                            .Cells(worksheetCnt, 1).Value = FS50ArrayList.Item(fs50Cnt).FS50030R  '日付
                                                            .Cells(worksheetCnt, 2).Value = FS50ArrayList.Item(fs50Cnt).FS50050R  '伝票.№
                                                            If FS50ArrayList.Item(fs50Cnt).FS50010R = "3" AndAlso FS50ArrayList.Item(fs50Cnt).FS50060R = 1 Then   'データは品名のみ
                                                                .Cells(worksheetCnt, 15).Value = FS50ArrayList.Item(fs50Cnt).FS50230R  '経費(Ⅰ)
                                                            End If
                                                            zeikomi = 0
                                                        End If
                                                        .Cells(worksheetCnt, 3).Value = FS50ArrayList.Item(fs50Cnt).FS50060R
                                                        If FS50ArrayList.Item(fs50Cnt).FS50010R = "3" Then        '品名のみデータがある
                                                            '店-品名
                                                            .Cells(worksheetCnt, 4).Value = kName(FS50ArrayList.Item(fs50Cnt).FS50010R, FS50ArrayList.Item(fs50Cnt).FS50020R)
                                                            ' cmpMark gives the sign for the record kind; -1
                                                            ' shows the column 11 amount in red (ColorIndex 3),
                                                            ' otherwise black.
                                                            If cmpMark(FS50ArrayList.Item(fs50Cnt).FS50010R, FS50ArrayList.Item(fs50Cnt).FS50020R) = -1 Then      'マイナス
                                                                .Range(.Cells(worksheetCnt, 11), .Cells(worksheetCnt, 11)).Font.ColorIndex = 3
                                                            Else
                                                                .Range(.Cells(worksheetCnt, 11), .Cells(worksheetCnt, 11)).Font.ColorIndex = 1
                                                            End If

                                                            ' Text format is set before the value so item
                                                            ' numbers with leading zeros are kept as written.
                                                            .Cells(worksheetCnt, 5).NumberFormat = "@"
                                                            .Cells(worksheetCnt, 5).Value = FS50ArrayList.Item(fs50Cnt).FS50120R  '品番
                                                            '品名
                                                            .Cells(worksheetCnt, 6).Value = FS50ArrayList.Item(fs50Cnt).FS50140R
                                                            '数量
                                                            .Cells(worksheetCnt, 7).Value = FS50ArrayList.Item(fs50Cnt).FS50150R
                                                            ' Quantity gets the same sign as the amount,
                                                            ' formatted by editSu(0).
                                                            .Cells(worksheetCnt, 8).Value = Format(cmpMark(FS50ArrayList.Item(fs50Cnt).FS50010R, FS50ArrayList.Item(fs50Cnt).FS50020R) * FS50ArrayList.Item(fs50Cnt).FS50180R, editSu(0))
                                                            '単価
                                                            .Cells(worksheetCnt, 9).Value = FS50ArrayList.Item(fs50Cnt).FS50160R
                                                            .Cells(worksheetCnt, 10).Value = Format(FS50ArrayList.Item(fs50Cnt).FS50190R, "#####0.00")
                                                            '課税区分
                                                            .Cells(worksheetCnt, 12).Value = Strings.Left(SyzeiName(FS50ArrayList.Item(fs50Cnt).FS50170R), 1)
                                                            .Cells(worksheetCnt, 11).Value = Format((cmpMark(FS50ArrayList.Item(fs50Cnt).FS50010R, FS50ArrayList.Item(fs50Cnt).FS50020R)) * FS50ArrayList.Item(fs50Cnt).FS50200R, "###,##0")
                                                            ' Only tax class "1" lines count toward the taxable
                                                            ' subtotal; e.g. signed amounts 1,000 and -200 of
                                                            ' class "1" give zeikomi 800.
                                                            If FS50ArrayList.Item(fs50Cnt).FS50170R = "1" Then
                                                                zeikomi += cmpMark(FS50ArrayList.Item(fs50Cnt).FS50010R, FS50ArrayList.Item(fs50Cnt).FS50020R) * FS50ArrayList.Item(fs50Cnt).FS50200R
                                                            End If

                                                        Else
                                                            ' Records of other kinds show hName of FS50020R and
                                                            ' put their amount in column 13 instead of 11.
                                                            .Cells(worksheetCnt, 4).Value = hName(FS50ArrayList.Item(fs50Cnt).FS50020R)
                                                            .Cells(worksheetCnt, 6).Value = FS50ArrayList.Item(fs50Cnt).FS50230R  '経費(Ⅰ)

                                                            ' For FS50020R = "5" the name goes to column 15, and
                                                            ' the number and the FS50240R note are added unless
                                                            ' they are a single space.
                                                            If FS50ArrayList.Item(fs50Cnt).FS50020R = "5" Then
                                                                With .Range(.Cells(worksheetCnt, 15), .Cells(worksheetCnt, 15))
                                                                    .Value = FS50ArrayList.Item(fs50Cnt).FS50140R  '品名
                                                                End With
                                                                If FS50ArrayList.Item(fs50Cnt).FS50120R <> " " Then
                                                                    With .Range(.Cells(worksheetCnt, 7), .Cells(worksheetCnt, 7))
                                                                        .Value = "No." & FS50ArrayList.Item(fs50Cnt).FS50120R  '№
                                                                    End With
                                                                End If
                                                                If FS50ArrayList.Item(fs50Cnt).FS50240R <> " " Then
                                                                    With .Range(.Cells(worksheetCnt, 11), .Cells(worksheetCnt, 11))
                                                                        .Value = "(" & FS50ArrayList.Item(fs50Cnt).FS50240R & ")"
                                                                    End With
                                                                End If
                                                            End If
                                                            .Range(.Cells(worksheetCnt, 13), .Cells(worksheetCnt, 13)).Font.ColorIndex = 1
                                                            .Cells(worksheetCnt, 13).Value = Format(FS50ArrayList.Item(fs50Cnt).FS50200R, "###,##0")
                                                        End If
                                                        ' Running balance: kind "3" adds the signed amount,
                                                        ' kind "4" subtracts the amount, other kinds leave
                                                        ' it; e.g. 10,000 plus a "3" line of 2,500 gives
                                                        ' 12,500, then a "4" line of 3,000 gives 9,500.
                                                        If FS50ArrayList.Item(fs50Cnt).FS50010R = "3" Then
                                                            RetuCnt += cmpMark(FS50ArrayList.Item(fs50Cnt).FS50010R, FS50ArrayList.Item(fs50Cnt).FS50020R) * FS50ArrayList.Item(fs50Cnt).FS50200R
                                                        ElseIf FS50ArrayList.Item(fs50Cnt).FS50010R = "4" Then
                                                            RetuCnt -= FS50ArrayList.Item(fs50Cnt).FS50200R
                                                        End If
                                                        .Cells(worksheetCnt, 14).Value = Format(RetuCnt, "###,##0")
                                                    Else
                                                        ' Tax lines print only with chkDenZei checked; the
                                                        ' row advances even when the tax amount is zero,
                                                        ' leaving that row empty, and the balance is not
                                                        ' changed.
                                                        If chkDenZei.Checked = True Then
                                                            '伝票課税対象行
                                                            worksheetCnt += 1
                                                            If FS50ArrayList.Item(fs50Cnt).FS50200R <> 0 Then
                                                                Dim sConvZei As String
                                                                ' Shows the taxable subtotal gathered since the
                                                                ' slip's first line, e.g. 800 prints (課税対象800)*.
                                                                sConvZei = "(課税対象" & Format(zeikomi, "#,##0") & ")*"
                                                                .Cells(worksheetCnt, 6).Value = sConvZei
                                                                .Cells(worksheetCnt, 11).Value = Format(cmpMark(FS50ArrayList.Item(fs50Cnt).FS50010R, FS50ArrayList.Item(fs50Cnt).FS50020R) * FS50ArrayList.Item(fs50Cnt).FS50200R, "###,##0")
                                                            End If
                                                        End If
                                                    End If
                                                Else
                                                    ' Total records with a zero amount write no row, but
                                                    ' the page break below still applies to the current
                                                    ' row.
                                                    If FS50ArrayList.Item(fs50Cnt).FS50200R <> 0 Then
                                                        '合計行
                                                        worksheetCnt += 1
                                                        With .Range(.Cells(worksheetCnt, 1), .Cells(worksheetCnt, 15))
                                                            ' Borders 8 and 9 are the top and bottom edges of
                                                            ' the row; LineStyle 1 is a continuous line.
                                                            .Borders(8).LineStyle = 1
                                                            .Borders(9).LineStyle = 1
                                                        End With
                                                        .Cells(worksheetCnt, 6).Value = FS50ArrayList.Item(fs50Cnt).FS50140R
                                                        .Cells(worksheetCnt, 11).Value = Format(FS50ArrayList.Item(fs50Cnt).FS50200R, "#,##0")
                                                        ' The total is added to the running balance as
                                                        ' stored, without a cmpMark sign.
                                                        RetuCnt += FS50ArrayList.Item(fs50Cnt).FS50200R
                                                        .Cells(worksheetCnt, 14).Value = Format(RetuCnt, "#,##0")
                                                    End If
                                                    ' With chkKaipage checked, a manual page break
                                                    ' (-4135) follows each total record except when it
                                                    ' is the list's last item.
                                                    If chkKaipage.Checked AndAlso fs50Cnt < FS50ArrayList.Count - 1 Then
                                                        .Rows(worksheetCnt).PageBreak = -4135
                                                    End If
                                                End If
                                            Next
                                            'ページ設定
                                            If printSetup(ExcelApp.WorkSheets(shCnt + 1), "$1:$3", worksheetCnt, 15) = False Then
                                                ' A page setup failure is only reported; the sheet
                                                ' is still finished and counted.
                                                errProc("frmshMoto-shMeisaiExcel", "ページ設定に失敗しました。")
                                            End If
                                            .Cells(2, 1).Select()
                                            .UsedRange.Font.Size = 10
                                            ' Column 15 is autofitted over rows 1 to the last
                                            ' written row because it holds variable-length name
                                            ' and expense texts.
                                            .Range(.Cells(1, 15), .Cells(worksheetCnt, 15)).Columns.AutoFit()
                                            ' Counting only finished sheets keeps Worksheets(shCnt
                                            ' + 1) pointing at the sheet being built for the next
                                            ' entry.
                                            shCnt += 1
                                        End With
                                    End If
                                End If
                            End If
                        End If
                        ' Progress advances for every entry, skipped ones included.
                        barDisp("仕入先元帳", i, FS10ArrayList.Count, Nothing)
                    Next i
                End With
                ' With no finished sheet Excel stays hidden, so the Finally block quits it.
                If shCnt > 0 Then
                    For Each xlSheet As Object In ExcelApp.WorkSheets
                        ' Built sheets have been renamed, so deleting names starting with Sheet
                        ' removes the workbook's remaining default sheets.
                        If Strings.Left(xlSheet.Name, 5) = "Sheet" Then
                            xlSheet.Delete()
                        End If
                    Next
                    ExcelApp.Application.DisplayAlerts = True
                    ExcelApp.Worksheets(1).Select()
                    ExcelApp.Visible = True
                End If
                barDisp(Nothing, Nothing, Nothing, "仕入先元帳")
                ' The wait cursor set per sheet is reset once, after all entries.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End If
            Return True
        Catch ex As Exception
            ' Rethrown unchanged so the caller handles the error; the Finally block runs as it
            ' propagates.
            Throw
        Finally
            ' Only a created Excel instance is touched; a hidden one, from no finished sheet or an
            ' error before showing, is quit, while a shown one is left open for the user.
            If Runtime.InteropServices.Marshal.IsComObject(ExcelApp) Then
                If ExcelApp.Visible = False Then
                    ExcelApp.DisplayAlerts = False
                    ExcelApp.Quit()
                End If
                ' Releasing the COM reference and forcing a collection lets a quit Excel process
                ' end instead of lingering.
                Runtime.InteropServices.Marshal.ReleaseComObject(ExcelApp)
            End If
            '後処理
            ExcelApp = Nothing
            GC.Collect()
        End Try
    End Function
#End Region

End Class
