' Builds a product sales report in Excel through late-bound COM automation, so Option Strict stays
' Off for the Object-typed calls. syExcel takes a list of per-product rows whose last entry holds
' the overall totals, and looks up category totals through bunKeiAdd. It writes one sheet row per
' entry, starting at row 4, after syFormat and syHeader have prepared Sheet1. It then applies page
' setup and, if chkBun is checked, adds a category report through bunExcel on the same Excel
' instance. Excel is made visible at the end, and the COM reference is released in Finally.
Option Strict Off
Option Explicit On
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

    Private Function syExcel(ByRef FS30ArrayList As System.Collections.ArrayList) As Boolean

        Dim objXls As Object 'EXCELアプリケーション
        Dim wksht As Object 'EXCELワークシート

        Dim F30 As Object 'オブジェクト
        Dim i_idx As Integer
        Dim lngRow As Long
        Dim sum2 As Single
        Dim syR2 As Long
        Dim syRa2 As Long
        Dim setRow As Long

        ' A plain non-COM placeholder, so the IsComObject check in Finally is false if an
        ' exception occurs before Excel is created.
        objXls = New Object

        i_idx = 0
        lngRow = 0

        'Arrayの定義
        syR2 = 0
        syRa2 = 0
        ' Index of the last entry, whose cumulative figures become the grand-total denominators;
        ' the list must have at least one entry.
        setRow = (FS30ArrayList.Count - 1)

        Dim bunAL As New Collections.ArrayList
        Dim bunCDar As New Collections.ArrayList
        Dim intI As Long

        intI = 0

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'もし分類で印刷する場合は
            '分類を検索してArrayを作成する
            If bunKeiAdd(FS30ArrayList, bunAL, False) = True Then
                '分類ﾌｨｰﾙﾄﾞをArrayに格納
                For n = 0 To bunAL.Count - 1
                    ' bunCDar holds the codes in the same order as bunAL, so IndexOf on a code
                    ' gives the matching bunAL position.
                    bunCDar.Add(bunAL.Item(n).bunCd)
                Next

            End If

            'インスタンスの作成
            objXls = CreateObject("Excel.Application")
            With objXls
                .Workbooks.Add()
                wksht = .Worksheets("Sheet1") '変数にシートを割り当て
                wksht.Select()

                'シートを作成する.
                If Not syFormat(.Worksheets("Sheet1")) Then
                    errProc("frmUriSyohin-syExcel", "ｼｰﾄ定義に失敗しました。")
                    ' Skips all data output and jumps to the cleanup label, which is still inside
                    ' the With block, so Excel is still shown.
                    GoTo syExcel_Error
                End If

                '見出を作成する
                If Not syHeader(.Worksheets("Sheet1")) Then
                    errProc("frmUriSyohin-syExcel", "見出し作成に失敗しました。")
                    GoTo syExcel_Error
                End If

                '表のデータを作成
                lngRow = 4
                ' Cumulative quantity and amount of the last entry, used for percentages on rows
                ' that have no product code.
                syR2 = FS30ArrayList.Item(setRow).syRuri
                syRa2 = FS30ArrayList.Item(setRow).syRara
                For m = 0 To FS30ArrayList.Count - 1

                    '商品コード
                    wksht.Cells(lngRow, 1).NumberFormat = "@"
                    ' The cell is formatted as text before the value is set, so codes keep leading
                    ' zeros and are not turned into numbers.
                    wksht.Cells(lngRow, 1).Value = FS30ArrayList.Item(m).syCode

                    '商品名
                    wksht.Cells(lngRow, 2).Value = FS30ArrayList.Item(m).syName

                    '数量
                    If FS30ArrayList.Item(m).syCode <> Nothing Then
                        ' Only rows with a product code get a quantity; rows without a code leave
                        ' this column blank.
                        wksht.Cells(lngRow, 3).Value = Format(FS30ArrayList.Item(m).syMsu, editSu(0)) '数量
                    End If

                    '売上数量
                    wksht.Cells(lngRow, 4).Value = Format(FS30ArrayList.Item(m).syMuri, "###,##0")

                    '売上金額
                    wksht.Cells(lngRow, 5).Value = Format(FS30ArrayList.Item(m).syMara, "###,##0")

                    '前年同期にデータがある場合は前年比を計算
                    If FS30ArrayList.Item(m).syMuri <> 0 And FS30ArrayList.Item(m).syMara <> 0 Then
                        ' A ratio of amount to quantity as a percentage: with 200 and 250, it
                        ' gives 125.00%. A zero on either side shows 0.00%.
                        sum2 = FS30ArrayList.Item(m).syMara / FS30ArrayList.Item(m).syMuri * 100
                    Else
                        sum2 = 0
                    End If
                    wksht.Cells(lngRow, 6).Value = Format(sum2, "###0.00") & "%"

                    '数量(累計)
                    If FS30ArrayList.Item(m).syCode <> Nothing Then
                        wksht.Cells(lngRow, 7).Value = Format(FS30ArrayList.Item(m).syRsu, editSu(0))
                    End If

                    '売上数量(累計)
                    wksht.Cells(lngRow, 8).Value = Format(FS30ArrayList.Item(m).syRuri, "###,##0")

                    '売上金額(累計)
                    wksht.Cells(lngRow, 9).Value = Format(FS30ArrayList.Item(m).syRara, "###,##0")

                    '累計の比率を計算
                    If FS30ArrayList.Item(m).syRuri <> 0 And FS30ArrayList.Item(m).syRara <> 0 Then
                        sum2 = FS30ArrayList.Item(m).syRara / FS30ArrayList.Item(m).syRuri * 100
                    Else
                        sum2 = 0
                    End If
                    wksht.Cells(lngRow, 10).Value = Format(sum2, "###0.00") & "%"

                    '分類がある場合は、分類の計
                    If FS30ArrayList.Item(m).syCode <> Nothing Then
                        'bunCDから一致する番号を探す
                        intI = bunCDar.IndexOf(FS30ArrayList.Item(m).syBunCode)
                        ' IndexOf returns -1 when the row's category code is not among the
                        ' categories found, and then no category share is computed.
                        If intI <> -1 Then
                            '計の比率を表示

                            '売上数量
                            If FS30ArrayList.Item(m).syRuri <> 0 And bunAL.Item(intI).bunRuri <> 0 Then
                                ' The row's cumulative quantity as a share of its category total:
                                ' 300 of 1,200 gives 25.00%.
                                sum2 = FS30ArrayList.Item(m).syRuri / bunAL.Item(intI).bunRuri * 100
                            Else
                                sum2 = 0
                            End If
                        End If 'intI <> -1 Then

                    Else
                        '売上数量　分類計か計
                        If FS30ArrayList.Item(m).syRuri <> 0 And syR2 <> 0 Then
                            ' Rows without a code are measured against the grand total from the
                            ' last entry, which gives 100.00% on that last row itself.
                            sum2 = FS30ArrayList.Item(m).syRuri / syR2 * 100
                        Else
                            sum2 = 0
                        End If
                    End If
                    wksht.Cells(lngRow, 11).Value = Format(sum2, "###0.00") & "%"

                    '売上金額
                    If FS30ArrayList.Item(m).syCode <> Nothing Then
                        'bunCDから一致する番号を探す
                        intI = bunCDar.IndexOf(FS30ArrayList.Item(m).syBunCode)
                        If intI <> -1 Then

                            If FS30ArrayList.Item(m).syRara <> 0 And bunAL.Item(intI).bunRara <> 0 Then
                                ' The same share calculation as column 11, but on cumulative
                                ' amounts against the category amount total.
                                sum2 = FS30ArrayList.Item(m).syRara / bunAL.Item(intI).bunRara * 100
                            Else
                                sum2 = 0
                            End If

                        End If
                    Else
                        '売上金額　分類計か計
                        If FS30ArrayList.Item(m).syRara <> 0 And syRa2 <> 0 Then
                            sum2 = FS30ArrayList.Item(m).syRara / syRa2 * 100
                        Else
                            sum2 = 0
                        End If
                    End If
                    wksht.Cells(lngRow, 12).Value = Format(sum2, "###0.00") & "%"

                    '売上数量　分類内の場合
                    If FS30ArrayList.Item(m).syCode <> Nothing Then
                        If FS30ArrayList.Item(m).syRuri <> 0 And FS30ArrayList.Item(m).syRsu <> 0 Then
                            ' A plain ratio, not a percentage: 1,500 over 300 is written as 5.00.
                            sum2 = FS30ArrayList.Item(m).syRuri / FS30ArrayList.Item(m).syRsu '比率 
                        Else
                            sum2 = 0
                        End If
                        wksht.Cells(lngRow, 13).Value = Format(sum2, "###0.00")
                    End If


                    '最後の行の場合は罫線を書く
                    If m = FS30ArrayList.Count - 1 Then
                        Dim oRange As Object
                        ' Spans columns A to M, the 13 columns filled for each row.
                        oRange = wksht.Range(wksht.Cells(lngRow, 1), wksht.Cells(lngRow, 13))
                        With oRange
                            'セルの上下罫線
                            .Borders(xlEdgeTop).LineStyle = 1
                            .Borders(xlEdgeBottom).LineStyle = 1
                        End With
                        oRange = Nothing
                    End If

                    ' Moves to the next sheet row; barDisp is given the zero-based index and the
                    ' total count for its progress display.
                    lngRow = lngRow + 1
                    'バー表示
                    barDisp("商品売上管理表", m, (FS30ArrayList.Count), Nothing)

                Next m

                'ページ設定
                If printSetup(.Worksheets("Sheet1"), "$1:$2", 0, 0) = False Then
                    ' A page setup failure is only logged, and the output continues.
                    errProc("frmUriSyohin-syExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                End If

                '表の文字サイズを後から設定する
                wksht.UsedRange.Font.Size = 10

                'セルA3へカーソルを移動
                wksht.Cells(3, 1).Select()

                If chkBun.Checked = True Then
                    '分類管理表をExcel出力する
                    If bunExcel(objXls, FS30ArrayList) = True Then

                        ' bunExcel works on the same workbook, so Sheet1 is brought back to the
                        ' front afterwards.
                        .Worksheets("Sheet1").Activate()

                    Else
                        errProc("frmUriSyohin-syExcel", "分類管理表の印刷に失敗しました。")

                    End If
                End If


                'バー表示(終了)
                barDisp(Nothing, Nothing, Nothing, "商品売上管理表")

' Reached both after normal output and after a failed format or header step.
syExcel_Error:
                wksht = Nothing '変数への割り当て解除
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                ' Making Excel visible leaves the workbook open for the user after this method
                ' drops its reference.
                .Visible = True
            End With

            syExcel = True
            Exit Function

        Catch ex As Exception
            ' Rethrows with the original stack trace; Finally still releases the COM reference.
            Throw

        Finally

            'EXCELを開放する
            If System.Runtime.InteropServices.Marshal.IsComObject(objXls) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objXls)
            objXls = Nothing
            ' Forces a collection so the released runtime-callable wrapper is cleaned up right
            ' away rather than at a later GC.
            GC.Collect()

        End Try

    End Function

End Class
