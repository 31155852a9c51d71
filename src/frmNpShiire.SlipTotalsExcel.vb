' Builds a slip-totals summary sheet in a new Excel workbook through late-bound COM automation,
' with purchases in columns A–C and payments in columns D–F, each with a daily and a monthly
' column. The values come from the form-level arrays in1Dtb/in1Mtb (purchase side) and
' in2Dtb/in2Mtb (payment side), which must be filled before gkExcel runs. The order of steps is:
' compute the totals, start Excel, call barDisp, format the sheet with gkFormat, write the cells,
' show the workbook, call printSetup, then call barDisp again. Option Strict Off is what allows
' the untyped member calls on the Excel object.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32

Partial Public Class frmNpShiire
    Inherits System.Windows.Forms.Form

    '** 伝票合計のExcel出力 **
    Private Function gkExcel() As Boolean

        ' Declared as a plain Object so the Finally block can test it with IsComObject even when
        ' CreateObject fails before replacing it.
        Dim objXls As New Object

        Dim iX As Integer
        Dim wiDate As Long
        Dim wiGaku As Long
        Dim wiDate2 As Long
        Dim wiGaku2 As Long

        Try
            ' The purchase total is purchases minus returns minus discounts plus tax, for example
            ' 100000 - 5000 - 2000 + 7440 = 100440. Index 4 holds the slip count and is left out
            ' of the total.
            wiDate = in1Dtb(0) - in1Dtb(1) - in1Dtb(2) + in1Dtb(3)
            wiGaku = in1Mtb(0) - in1Mtb(1) - in1Mtb(2) + in1Mtb(3)

            ' The payment total adds indexes 0–7, cash through adjustment, starting from the Long
            ' default of zero. Index 8 is the payment slip count, which is shown separately in row
            ' 13.
            For iX = 0 To 7
                wiDate2 = wiDate2 + in2Dtb(iX)
                wiGaku2 = wiGaku2 + in2Mtb(iX)
            Next

            'マウスポインタをビジー状態にする
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'Excelを起動
            objXls = CreateObject("Excel.Application")

            '２次メニュー標示
            Call barDisp("伝票合計")

            With objXls
                'Bookオブジェクトを追加
                .Workbooks.Add()

                'Sheet1を選択（必要に応じてシート名は変更のこと）
                With .Worksheets("Sheet1")
                    .Select()

                    'ワークシートの設定
                    If Not gkFormat(objXls.Worksheets("Sheet1")) Then
                        Call errProc("frmNpShiire" & "-" & "gkPrint", "ｼｰﾄ定義に失敗しました。")
                    Else
                        'タイトル
                        With .Range(.Cells(1, 3), .Cells(1, 4))
                            .MergeCells = True
                            ' The literal -4108 is Excel's xlCenter constant; late binding gives
                            ' no access to Excel's enums, so numeric values are used.
                            .HorizontalAlignment = -4108 '中央揃え
                        End With
                        ' Row 1 holds the value from selDate() in A1 and the title in the merged
                        ' range C1:D1.
                        .Cells(1, 1).Value = selDate()
                        .Cells(1, 3).Value = "伝票合計"

                        '仕入
                        With .Range(.Cells(2, 1), .Cells(2, 3))
                            .MergeCells = True
                            .HorizontalAlignment = -4108
                        End With
                        .Cells(2, 1).Value = "仕入"

                        '支払
                        With .Range(.Cells(2, 4), .Cells(2, 6))
                            .MergeCells = True
                            .HorizontalAlignment = -4108
                        End With

                        'フレーム
                        With .Range(.Cells(2, 1), .Cells(2, 6))
                            ' Borders 8 and 9 are Excel's top and bottom edges, so the section
                            ' header row gets a line above and below.
                            .Borders(8).LineStyle = 1
                            .Borders(9).LineStyle = 1
                        End With
                        .Cells(2, 4).Value = "支払"

                        With .Range(.Cells(3, 2), .Cells(3, 6))
                            .HorizontalAlignment = -4108
                        End With
                        .Cells(3, 2).Value = "日報"
                        .Cells(3, 3).Value = "月報"
                        .Cells(3, 5).Value = "日報"
                        .Cells(3, 6).Value = "月報"

                        '仕入
                        .Cells(4, 1).Value = "仕入"
                        ' Each amount is written as text formatted with thousands separators, for
                        ' example 1234567 becomes "1,234,567" and 0 becomes "0".
                        .Cells(4, 2).Value = Format(in1Dtb(0), "###,##0")
                        .Cells(4, 3).Value = Format(in1Mtb(0), "###,##0")
                        '返品
                        .Cells(5, 1).Value = "返品"
                        .Cells(5, 2).Value = Format(in1Dtb(1), "###,##0")
                        .Cells(5, 3).Value = Format(in1Mtb(1), "###,##0")
                        '値引
                        .Cells(6, 1).Value = "値引"
                        .Cells(6, 2).Value = Format(in1Dtb(2), "###,##0")
                        .Cells(6, 3).Value = Format(in1Mtb(2), "###,##0")
                        '消費税
                        .Cells(10, 1).Value = "消費税"
                        .Cells(10, 2).Value = Format(in1Dtb(3), "###,##0")
                        .Cells(10, 3).Value = Format(in1Mtb(3), "###,##0")

                        '現金
                        .Cells(4, 4).Value = "現金"
                        .Cells(4, 5).Value = Format(in2Dtb(0), "###,##0")
                        .Cells(4, 6).Value = Format(in2Mtb(0), "###,##0")
                        '小切手
                        .Cells(5, 4).Value = "小切手"
                        .Cells(5, 5).Value = Format(in2Dtb(1), "###,##0")
                        .Cells(5, 6).Value = Format(in2Mtb(1), "###,##0")
                        '振込
                        .Cells(6, 4).Value = "振込"
                        .Cells(6, 5).Value = Format(in2Dtb(2), "###,##0")
                        .Cells(6, 6).Value = Format(in2Mtb(2), "###,##0")
                        '手数料
                        .Cells(7, 4).Value = "手数料"
                        .Cells(7, 5).Value = Format(in2Dtb(3), "###,##0")
                        .Cells(7, 6).Value = Format(in2Mtb(3), "###,##0")
                        '手形
                        .Cells(8, 4).Value = "手形"
                        .Cells(8, 5).Value = Format(in2Dtb(4), "###,##0")
                        .Cells(8, 6).Value = Format(in2Mtb(4), "###,##0")
                        '相殺
                        .Cells(9, 4).Value = "相殺"
                        .Cells(9, 5).Value = Format(in2Dtb(5), "###,##0")
                        .Cells(9, 6).Value = Format(in2Mtb(5), "###,##0")
                        '値引
                        .Cells(10, 4).Value = "値引"
                        .Cells(10, 5).Value = Format(in2Dtb(6), "###,##0")
                        .Cells(10, 6).Value = Format(in2Mtb(6), "###,##0")
                        '調整
                        .Cells(11, 4).Value = "調整"
                        .Cells(11, 5).Value = Format(in2Dtb(7), "###,##0")
                        .Cells(11, 6).Value = Format(in2Mtb(7), "###,##0")
                        '合計
                        With .Range(.Cells(12, 1), .Cells(12, 6))
                            .Borders(8).LineStyle = 1
                        End With
                        .Cells(12, 1).Value = "【合計】"
                        ' The totals computed at the start fill row 12; column D is left unused
                        ' there because it only carries labels.
                        .Cells(12, 2).Value = Format(wiDate, "###,##0")
                        .Cells(12, 3).Value = Format(wiGaku, "###,##0")
                        .Cells(12, 5).Value = Format(wiDate2, "###,##0")
                        .Cells(12, 6).Value = Format(wiGaku2, "###,##0")

                        '伝票枚数
                        With .Range(.Cells(13, 1), .Cells(13, 6))
                            .Borders(9).LineStyle = 1
                        End With
                        .Cells(13, 1).Value = "(伝票枚数)"
                        .Cells(13, 2).Value = Format(in1Dtb(4), "###,##0")
                        .Cells(13, 3).Value = Format(in1Mtb(4), "###,##0")
                        .Cells(13, 5).Value = Format(in2Dtb(8), "###,##0")
                        .Cells(13, 6).Value = Format(in2Mtb(8), "###,##0")

                        ' Setting the font size on UsedRange only reaches cells written so far, so
                        ' this line must stay after the last cell write.
                        .UsedRange.Font.Size = 10
                    End If
                End With

                '作成したExcelシートを表示
                .Visible = True
            End With

            'ワークシートの印刷設定
            If Not printSetup(objXls.Worksheets("Sheet1"), "$1:$2", 0, 0) Then
                ' "$1:$2" is passed to printSetup as an Excel row address covering the title row
                ' and the section header row.
                Call errProc("frmNpShiire" & "-" & "gkPrint", "ﾍﾟｰｼﾞ設定に失敗しました。")
            End If
            '２次メニュー標示
            Call barDisp(Nothing, , , "伝票合計")

            'マウスポインタを元に戻す
            System.Windows.Forms.Cursor.Current = Cursors.Default

            ' True is returned only on this path, because any exception is rethrown instead of
            ' producing a False result.
            gkExcel = True
            Exit Function

        Catch ex As Exception
            ' A bare Throw keeps the original stack trace, and the Finally block still runs
            ' afterwards.
            Throw
        Finally
            'EXCEL解放
            If System.Runtime.InteropServices.Marshal.IsComObject(objXls) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objXls)
            objXls = Nothing
            GC.Collect()
        End Try

    End Function


End Class
