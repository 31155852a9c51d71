' Writes a receipt slip report into a new Excel workbook, one row per slip line from the passed
' list, with a subtotal row after any slip that has more than one line. First it reads FT10 into a
' parallel code list so that customer names can be looked up by code. It then starts Excel through
' late-bound COM, formats the sheet with nyuFormat, writes the title and heading rows and the data
' rows, applies printSetup, and shows Excel to the user. The Finally block always drops the
' Application reference.
Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once Excel has been made visible, even when nyuFormat failed and no data was
    ''' written. Exceptions are rethrown after the Finally block runs.
    ''' </summary>
    Private Function nyuExcel(ByRef FS50ArrayList As ArrayList) As Boolean

        Dim excel As New Object
        Dim FT10ArrayList As New ArrayList
        ' Holds each FT10010R in the same order as FT10ArrayList, so an index found here also
        ' indexes FT10ArrayList.
        Dim denpyoArray As New ArrayList

        Dim index As Long = 0
        Dim i As Long = 0
        ' Zero means no slip has been seen yet.
        Dim denCode As Long = 0
        Dim strSQL As String

        ' wkKngk is the running amount and telCnt the row count for the slip now being written.
        ' Both are reset at each slip break.
        Dim wkKngk As Long = 0
        Dim wkCol As Long = 0
        Dim excelRow As Long = 0
        Dim telCnt As Integer = 0

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            strSQL = "select * from FT10 order by FT10010"
            ' If the fetch fails, denpyoArray stays empty and every customer cell is left blank.
            If FETCHCLS.fetchFT10(strSQL, FT10ArrayList) Then
                For i = 0 To FT10ArrayList.Count - 1
                    denpyoArray.Add(FT10ArrayList(i).FT10010R)
                Next
            End If

            excel = CreateObject("Excel.Application")
            With excel
                .Workbooks.Add()

                With .Worksheets("Sheet1")
                    .Select()

                    If Not nyuFormat(excel.Worksheets("Sheet1")) Then
                        Call errProc("frmNpUriage-nyuExcel", "ｼｰﾄ定義に失敗しました。")
                    Else

                        .Cells(1, 1).Value = cmbNen.Text + "年" + cmbMonth.Text + "月" + cmbDay.Text + "日～" + cmbtoDay.Text + "日迄"

                        .Cells(2, 1).Value = CStr(Date.Today) + "作成"

                        With .Range(.Cells(1, 2), .Cells(1, 6))
                            .MergeCells = True
                            ' -4108 is Excel's centre alignment constant. Borders 8 and 9 are the
                            ' top and bottom edges, and LineStyle 1 is a continuous line.
                            .HorizontalAlignment = -4108
                        End With

                        .Cells(1, 2).Value = "入金伝票モニタ"

                        '見出し
                        With .Range(.Cells(3, 1), .Cells(3, 11))
                            .HorizontalAlignment = -4108
                            .Borders(8).LineStyle = 1
                            .Borders(9).LineStyle = 1
                        End With

                        .Cells(3, 1).Value = "伝票日付"
                        .Cells(3, 2).Value = "コード"
                        .Cells(3, 3).Value = "得意先"
                        .Cells(3, 4).Value = "伝票No"
                        .Cells(3, 5).Value = "行"
                        .Cells(3, 6).Value = "区分"
                        .Cells(3, 7).Value = "備考"
                        .Cells(3, 8).Value = "金額"
                        .Cells(3, 9).Value = "手形期日"
                        .Cells(3, 10).Value = "手形No"
                        .Cells(3, 11).Value = "銀行名"

                        ' Data starts below the title rows and the heading row, which together
                        ' match the "$1:$3" range later passed to printSetup.
                        excelRow = 4

                        '入金データ抽出
                        For i = 0 To FS50ArrayList.Count - 1

                            ' Lines of one slip must be adjacent in FS50ArrayList, or their
                            ' subtotal is split. For example, slips 101, 101, 102 with amounts
                            ' 1000 and 500 give two rows for 101, then "(伝票No101計 | 1,500 | )",
                            ' then 102.
                            If denCode <> FS50ArrayList(i).FS50050R Then

                                If denCode = 0 Then
                                    denCode = FS50ArrayList(i).FS50050R
                                Else

                                    If telCnt > 1 Then
                                        .Cells(excelRow, 7).Value = "(伝票No" + CStr(denCode) + "計"
                                        .Cells(excelRow, 8).Value = Format(wkKngk, "###,##0")
                                        .Cells(excelRow, 9).Value = ")"
                                        excelRow += 1
                                    End If

                                    denCode = FS50ArrayList(i).FS50050R

                                    wkKngk = 0
                                    telCnt = 0

                                End If

                            End If

                            If FS50ArrayList(i).FS50060R = 1 Then

                                .Cells(excelRow, 1).Value = FS50ArrayList(i).FS50030R
                                ' Text format keeps the code as written, so Excel does not turn it
                                ' into a number.
                                .Cells(excelRow, 2).NumberFormat = "@"
                                .Cells(excelRow, 2).Value = FS50ArrayList(i).FS50070R
                                ' IndexOf compares with Equals, so a match needs the same value
                                ' and the same runtime type.
                                index = denpyoArray.IndexOf(FS50ArrayList(i).FS50070R)
                                If index <> -1 Then
                                    .Cells(excelRow, 3).Value = FT10ArrayList(index).FT10060R
                                End If
                                .Cells(excelRow, 4).Value = FS50ArrayList(i).FS50050R
                            End If
                            .Cells(excelRow, 5).Value = FS50ArrayList(i).FS50060R
                            .Cells(excelRow, 6).Value = hName(FS50ArrayList(i).FS50020R)
                            .Cells(excelRow, 7).Value = FS50ArrayList(i).FS50230R
                            ' The cell receives formatted text, while wkKngk sums the raw amounts.
                            .Cells(excelRow, 8).Value = Format(FS50ArrayList(i).FS50200R, "###,##0")
                            wkKngk = wkKngk + FS50ArrayList(i).FS50200R

                            ' Only kind "5" lines fill the due date, note number and bank columns.
                            If FS50ArrayList(i).FS50020R = "5" Then
                                .Cells(excelRow, 9).Value = FS50ArrayList(i).FS50240R
                                .Cells(excelRow, 10).Value = FS50ArrayList(i).FS50120R
                                .Cells(excelRow, 11).Value = FS50ArrayList(i).FS50140R
                            End If

                            excelRow += 1
                            telCnt += 1

                            Call barDisp("入金伝票モニタ", i, FS50ArrayList.Count, Nothing)
                        Next

                        ' Writes the subtotal for the last slip, which no later slip break would
                        ' trigger.
                        If telCnt > 1 Then
                            .Cells(excelRow, 7).Value = "(伝票No" + CStr(denCode) + "計"
                            .Cells(excelRow, 8).Value = Format(wkKngk, "###,##0")
                            .Cells(excelRow, 9).Value = ")"
                        End If

                        If Not printSetup(excel.Worksheets("Sheet1"), "$1:$3", 0, 0) Then
                            Call errProc("frmNpUriage-nyuExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                        End If
                        .UsedRange.Font.Size = 10
                        .Cells(4, 1).Select()

                        Call barDisp(Nothing, 0, 0, "入金伝票モニタ")
                    End If
                End With

                ' The cursor is restored before Excel is shown.
                System.Windows.Forms.Cursor.Current = Cursors.Default
                .Visible = True
            End With

            nyuExcel = True
        Catch ex As Exception
            Throw
        Finally
            ' Excel stays open for the user. Only this reference is released, and GC.Collect lets
            ' the unreleased intermediate COM wrappers, such as Workbooks and ranges, be
            ' finalized.
            If System.Runtime.InteropServices.Marshal.IsComObject(excel) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(excel)
            excel = Nothing
            GC.Collect()
        End Try
    End Function

End Class
