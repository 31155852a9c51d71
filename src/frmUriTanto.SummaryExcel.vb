' Builds a sales-by-person report in a new Excel workbook through late-bound COM automation, since
' Option Strict Off lets members of the Object variable be resolved at run time. tanFormat and
' tanHeader prepare Sheet1 first. Then each list entry writes a monthly row and a cumulative row
' of amounts, percentage ratios and differences. printSetup, a font change and barDisp progress
' updates follow, and Excel is then shown to the user. A failing helper is reported through
' errProc without stopping the function, exceptions are rethrown, and the Finally block always
' releases the COM reference.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form

    '================================================================================
    '   機能：Excel出力処理
    '   備考：
    '================================================================================
    Private Function tanExcel(ByRef FS41ArrayList As ArrayList) As Boolean

        ' Typed as Object so every Excel member call is late-bound; it stays a plain Object if
        ' CreateObject fails, which the IsComObject check in Finally allows for.
        Dim objExcel As Object = New Object

        Dim headCnt As Integer
        ' Holds each difference before formatting; assigning to Long rounds away any fractional
        ' part.
        Dim r As Long
        Dim c As Long

        ' Single percentage reused by every ratio column; each branch resets it, so no value
        ' carries over between columns or rows.
        Dim var As Single

        headCnt = 0
        r = 0
        c = 0
        var = 0

        Try
            'Cursor変更
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'ExcelのAppケーションオブジェクトを作る()
            ' Excelオブジェクトの作成
            objExcel = CreateObject("Excel.Application")

            ' Excel操作
            With objExcel
                ' Book作成
                .Workbooks.Add()

                ' Sheet作成
                With .Worksheets("Sheet1")
                    ' Makes Sheet1 the active sheet, which the later .Cells(3, 1).Select needs.
                    .Select()

                    '================================================================================
                    '   ｼｰﾄ定義
                    '================================================================================
                    If tanFormat(objExcel.Worksheets("Sheet1")) = False Then
                        ' On failure the header and detail steps are skipped, but Excel is still
                        ' made visible and the function still returns True.
                        errProc("frmUriTanto-tanExcel", "ｼｰﾄ定義に失敗しました。")
                    Else

                        '================================================================================
                        '   見出し作成
                        '================================================================================
                        If tanHeader(objExcel.Worksheets("Sheet1")) = False Then
                            errProc("frmUriTanto-tanExcel", "見出し作成に失敗しました。")
                        Else

                            '================================================================================
                            '   明細設定
                            '================================================================================
                            c = 4
                            ' Detail starts at row 4 and each entry takes two rows: entry headCnt
                            ' writes rows 4+2*headCnt and 5+2*headCnt, so the third entry (headCnt
                            ' 2) fills rows 8 and 9. An empty list writes no detail rows.
                            For headCnt = 0 To FS41ArrayList.Count - 1

                                'ｺｰﾄﾞをｾｯﾄ
                                .Cells(c, 1).NumberFormat = "@"
                                ' The text format is set before the value so the code is stored as
                                ' text, which keeps leading zeros such as "0012".
                                .Cells(c, 1).Value = FS41ArrayList.Item(headCnt).tanCode

                                '担当者をｾｯﾄ
                                .Cells(c, 2).Value = FS41ArrayList.Item(headCnt).tanname

                                '-------------------------------------------------------------------------------
                                ' 月間
                                .Cells(c, 3).Value = "【月間】"

                                ' Format returns a string, so the cells receive text such as
                                ' "1,234" instead of numbers.
                                .Cells(c, 4).Value = Format(FS41ArrayList.Item(headCnt).tanMuri, "#,##0")
                                .Cells(c, 5).Value = Format(FS41ArrayList.Item(headCnt).tanMara, "#,##0")
                                ' The ratio is computed only when both values are non-zero, which
                                ' avoids division by zero; tanMuri 200000 and tanMara 50000 give
                                ' 25, written as "25.00%".
                                If FS41ArrayList.Item(headCnt).tanMuri <> 0 And FS41ArrayList.Item(headCnt).tanMara <> 0 Then
                                    var = FS41ArrayList.Item(headCnt).tanMara / FS41ArrayList.Item(headCnt).tanMuri * 100
                                Else
                                    var = 0
                                End If
                                .Cells(c, 6).Value = Format(var, "###0.00") & "%"
                                .Cells(c, 7).Value = Format(FS41ArrayList.Item(headCnt).tanMmuri, "#,##0")
                                .Cells(c, 8).Value = Format(FS41ArrayList.Item(headCnt).tanMmara, "#,##0")
                                If FS41ArrayList.Item(headCnt).tanMmuri <> 0 And FS41ArrayList.Item(headCnt).tanMmara <> 0 Then
                                    var = FS41ArrayList.Item(headCnt).tanMmara / FS41ArrayList.Item(headCnt).tanMmuri * 100
                                Else
                                    var = 0
                                End If
                                .Cells(c, 9).Value = Format(var, "###0.00") & "%"

                                ' Column 10 holds tanMuri minus tanMmuri, and column 11 holds
                                ' tanMuri over tanMmuri times 100; for example, 120000 against
                                ' 100000 gives "20,000" and "120.00%".
                                r = FS41ArrayList.Item(headCnt).tanMuri - FS41ArrayList.Item(headCnt).tanMmuri
                                .Cells(c, 10).Value = Format(r, "#,##0")
                                If FS41ArrayList.Item(headCnt).tanMuri <> 0 And FS41ArrayList.Item(headCnt).tanMmuri <> 0 Then
                                    var = FS41ArrayList.Item(headCnt).tanMuri / FS41ArrayList.Item(headCnt).tanMmuri * 100
                                Else
                                    var = 0
                                End If
                                .Cells(c, 11).Value = Format(var, "###0.00") & "%"

                                r = FS41ArrayList.Item(headCnt).tanMara - FS41ArrayList.Item(headCnt).tanMmara
                                .Cells(c, 12).Value = Format(r, "#,##0")
                                ' Same difference and ratio pattern for tanMara against tanMmara;
                                ' a zero on either side writes "0.00%".
                                If FS41ArrayList.Item(headCnt).tanMmara <> 0 And FS41ArrayList.Item(headCnt).tanMara <> 0 Then
                                    var = FS41ArrayList.Item(headCnt).tanMara / FS41ArrayList.Item(headCnt).tanMmara * 100
                                Else
                                    var = 0
                                End If
                                .Cells(c, 13).Value = Format(var, "###0.00") & "%"

                                '-------------------------------------------------------------------------------
                                ' 累計
                                c = c + 1

                                ' The cumulative row goes directly below the monthly row, and its
                                ' code and name columns are left blank.
                                .Cells(c, 3).Value = "【累計】"

                                .Cells(c, 4).Value = Format(FS41ArrayList.Item(headCnt).tanRuri, "#,##0")
                                ' "###,##0" produces the same output as "#,##0" used elsewhere.
                                .Cells(c, 5).Value = Format(FS41ArrayList.Item(headCnt).tanRara, "###,##0")
                                If FS41ArrayList.Item(headCnt).tanRara <> 0 And FS41ArrayList.Item(headCnt).tanRuri <> 0 Then
                                    var = FS41ArrayList.Item(headCnt).tanRara / FS41ArrayList.Item(headCnt).tanRuri * 100
                                Else
                                    var = 0
                                End If
                                .Cells(c, 6).Value = Format(var, "###0.00") & "%"
                                .Cells(c, 7).Value = Format(FS41ArrayList.Item(headCnt).tanRruri, "#,##0")
                                .Cells(c, 8).Value = Format(FS41ArrayList.Item(headCnt).tanRrara, "#,##0")
                                ' tanRrAra and tanRrara name the same member, because Visual Basic
                                ' identifiers are case-insensitive.
                                If FS41ArrayList.Item(headCnt).tanRruri <> 0 And FS41ArrayList.Item(headCnt).tanRrAra <> 0 Then
                                    var = FS41ArrayList.Item(headCnt).tanRrAra / FS41ArrayList.Item(headCnt).tanRruri * 100
                                Else
                                    var = 0
                                End If
                                .Cells(c, 9).Value = Format(var, "###0.00") & "%"

                                ' Columns 10 to 13 of the cumulative row mirror the monthly
                                ' layout, using the tanR fields in place of the monthly ones.
                                r = FS41ArrayList.Item(headCnt).tanRuri - FS41ArrayList.Item(headCnt).tanRruri
                                .Cells(c, 10).Value = Format(r, "#,##0")
                                If FS41ArrayList.Item(headCnt).tanRuri <> 0 And FS41ArrayList.Item(headCnt).tanRruri <> 0 Then
                                    var = FS41ArrayList.Item(headCnt).tanRuri / FS41ArrayList.Item(headCnt).tanRruri * 100
                                Else
                                    var = 0
                                End If
                                .Cells(c, 11).Value = Format(var, "###0.00") & "%"

                                r = FS41ArrayList.Item(headCnt).tanRara - FS41ArrayList.Item(headCnt).tanRrAra
                                .Cells(c, 12).Value = Format(r, "#,##0")
                                If FS41ArrayList.Item(headCnt).tanRara <> 0 And FS41ArrayList.Item(headCnt).tanRrAra <> 0 Then
                                    var = FS41ArrayList.Item(headCnt).tanRara / FS41ArrayList.Item(headCnt).tanRrAra * 100
                                Else
                                    var = 0
                                End If
                                .Cells(c, 13).Value = Format(var, "###0.00") & "%"

                                ' Moves past the cumulative row so the next entry starts on a
                                ' fresh pair of rows.
                                c = c + 1
                                ' Reports progress with the zero-based index and the total count
                                ' after each entry's two rows are written.
                                Call barDisp("担当者売上管理表", headCnt, FS41ArrayList.Count, Nothing)
                            Next

                            'ページ設定
                            If printSetup(objExcel.Worksheets("Sheet1"), "$1:$2", 0, 0) = False Then
                                ' A page setup failure is only reported, and the font and cursor
                                ' steps still run.
                                errProc("frmUriTanto-syExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                            End If

                            'フォント変更
                            .UsedRange.Font.Size = 10

                            '先頭行にｶｰｿﾙ移動
                            .Cells(3, 1).Select()

                            ' Called after the loop with the title in the last argument and zero
                            ' counts.
                            Call barDisp(Nothing, 0, 0, "担当者売上管理表")
                        End If
                    End If
                End With

                'Cursor変更
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                '終了メッセージ表示
                .Visible = True
            End With

            ' Set whenever no exception occurs, including when a helper failed and errProc was
            ' called.
            tanExcel = True

        Catch ex As Exception
            ' Rethrows with the original stack, and Finally still releases Excel before the
            ' exception reaches the caller.
            Throw
        Finally
            'キャッシュを解放する
            If System.Runtime.InteropServices.Marshal.IsComObject(objExcel) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objExcel)
            ' Clearing the variable and forcing a collection drops the managed wrapper, while the
            ' Excel window set to Visible stays open for the user.
            objExcel = Nothing
            '不要になった参照を破棄する
            GC.Collect()
        End Try

    End Function
End Class
