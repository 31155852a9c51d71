' Fills a fixed block of an Excel worksheet, reached through late-bound COM calls, with a
' month-by-month comparison of this year's sales and gross profit against either last year's
' figures or target figures, then adds a totals row, and finally hands the same sheet and month
' count to soGraph. Each index i of tMokuR becomes sheet row 14+i, written as merged,
' right-aligned cells across columns 2 to 41, and the totals go in row 26. The opZen check box
' picks the comparison source throughout: zenDataR when checked, tMokuR otherwise, while konDataR
' always supplies the current figures. Per-month differences and ratios are computed inside the
' loop, but the totals row recomputes its own from the summed columns.
Partial Public Class frmSokatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' wsName must already be a worksheet object, since it is used directly as ws for Range and
    ''' Cells calls. The result is whatever soGraph returns, and the Catch block rethrows unchanged,
    ''' so errors reach the caller as exceptions rather than as False.
    ''' </summary>
    Private Function 月別データExcel(ByVal wsName As Object) As Boolean

        '****************************************************************************************
        '*　機能:月別データをExcel出力する.
        '*　形式:月別データExcel(ByVal wsName As Object) As Boolean
        '*　引数:wsName   エクセルワークシート名(出力先)
        '*　戻値:True-正常終了,False-異常終了
        '****************************************************************************************

        '変数定義
        Dim i, KonMonth As Integer
        Dim Hiritu() As Single
        Dim Uketori() As Long
        Dim Kazu() As Long
        Dim KazuA() As Long
        Dim strKei As String '計数用書式
        Dim strRit As String
        Dim strRiF As String

        ' Uketori holds the current month's sales and gross-profit differences, Hiritu the
        ' matching ratios, and Kazu and KazuA hold running sales and gross-profit totals in the
        ' order comparison, current, difference; ReDim zero-fills them, so every sum starts at 0.
        ReDim Uketori(1)        '差額
        ReDim Hiritu(1)         '伸長率
        ReDim Kazu(2)           '売上合計
        ReDim KazuA(2)          '粗利合計
        KonMonth = 0

        Try
            Dim ws As Object = wsName '名前を指定する場合

            '月数を数える。
            KonMonth = arrayVal(konDataR)

            ' The row count comes from tMokuR, so konDataR and zenDataR must each have at least
            ' tMokuR.Count entries, because both are indexed with i in every row whichever option
            ' is selected.
            For i = 0 To tMokuR.Count - 1

                ' Rows with index up to and including KonMonth use formats that print zero as 0
                ' and append a percent sign; later rows use # formats, under which a zero value
                ' prints as an empty string and ratios get no percent sign, so months with no
                ' current figures stay blank.
                If i <= KonMonth Then '今年度の場合は比率で。
                    strKei = "#,##0"
                    strRit = "###0.00"
                    strRiF = "%"
                Else '前年度の場合は伸長率。
                    strKei = "#,###"
                    strRit = "####.##"
                    strRiF = ""
                End If

                '基本テーブル
                '*年度エリア
                With ws.Range(ws.Cells(14 + i, 2), ws.Cells(14 + i, 4))
                    .MergeCells = True
                    .HorizontalAlignment = -4152
                    ' The year label follows the comparison source, but the month label below is
                    ' taken from zenDataR in both modes.
                    If opZen.Checked = True Then
                        .Value = zenDataR(i).strNen
                    Else
                        .Value = konDataR(i).strNen
                    End If
                End With
                '*年度エリア　終了

                '*月名称エリア
                With ws.Range(ws.Cells(14 + i, 5), ws.Cells(14 + i, 6))
                    .MergeCells = True
                    .HorizontalAlignment = -4152
                    .Value = zenDataR(i).strMonth
                End With
                '*月名称エリア　終了

                '*比較対象 売上エリア
                With ws.Range(ws.Cells(14 + i, 7), ws.Cells(14 + i, 10))
                    .MergeCells = True
                    .HorizontalAlignment = -4152
                    If opZen.Checked = True Then
                        .Value = Format(zenDataR(i).lngUri, strKei)
                    Else
                        .Value = Format(tMokuR(i).tMkuri, strKei)
                    End If
                End With
                '*比較対象 売上エリア　終了

                '*比較対象 粗利エリア
                With ws.Range(ws.Cells(14 + i, 11), ws.Cells(14 + i, 14))
                    .MergeCells = True
                    .HorizontalAlignment = -4152
                    If opZen.Checked = True Then
                        .Value = Format(zenDataR(i).lngAra, strKei)
                    Else
                        .Value = Format(tMokuR(i).tMkAra, strKei)
                    End If
                End With
                '*比較対象 粗利エリア　終了

                '*今年度 年度エリア
                With ws.Range(ws.Cells(14 + i, 15), ws.Cells(14 + i, 17))
                    .MergeCells = True
                    .HorizontalAlignment = -4152
                    .Value = konDataR(i).strNen
                End With
                '*今年度 年度エリア　終了

                '*今年度 月名称エリア
                With ws.Range(ws.Cells(14 + i, 18), ws.Cells(14 + i, 19))
                    .MergeCells = True
                    .HorizontalAlignment = -4152
                    .Value = konDataR(i).strMonth
                End With
                '*今年度 月名称エリア　終了

                '*今年度 売上エリア
                With ws.Range(ws.Cells(14 + i, 20), ws.Cells(14 + i, 23))
                    .MergeCells = True
                    .HorizontalAlignment = -4152
                    .Value = Format(konDataR(i).lngUri, strKei)
                End With
                '*今年度 売上エリア 終了

                '*今年度 粗利エリア
                With ws.Range(ws.Cells(14 + i, 24), ws.Cells(14 + i, 27))
                    .MergeCells = True
                    .HorizontalAlignment = -4152
                    .Value = Format(konDataR(i).lngAra, strKei)
                End With
                '*今年度 粗利エリア　終了
                '基本テーブル終了

                '伸長率テーブル
                If opZen.Checked = True Then
                    ' A difference is current minus comparison, e.g. 1,200,000 sold against
                    ' 1,000,000 gives 200,000; a shortfall gives a negative value.
                    Uketori(0) = konDataR(i).lngUri - zenDataR(i).lngUri
                    Uketori(1) = konDataR(i).lngAra - zenDataR(i).lngAra
                Else
                    Uketori(0) = konDataR(i).lngUri - tMokuR(i).tMkuri
                    Uketori(1) = konDataR(i).lngAra - tMokuR(i).tMkAra
                End If


                If opZen.Checked = True Then
                    ' The ratio is current as a percentage of comparison, e.g. 1,200,000 /
                    ' 1,000,000 * 100 = 120, shown as 120.00%; if either value is zero the ratio
                    ' is set to 0, which avoids dividing by zero and also gives 0 when only the
                    ' current figure is zero.
                    If zenDataR(i).lngUri <> 0 And konDataR(i).lngUri <> 0 Then
                        Hiritu(0) = (konDataR(i).lngUri / zenDataR(i).lngUri) * 100
                    Else
                        Hiritu(0) = 0
                    End If
                Else
                    If tMokuR(i).tMkuri <> 0 And konDataR(i).lngUri <> 0 Then
                        Hiritu(0) = (konDataR(i).lngUri / tMokuR(i).tMkuri) * 100
                    Else
                        Hiritu(0) = 0
                    End If
                End If


                ' Gross-profit ratio follows the same rule and zero handling as the sales ratio
                ' above.
                If opZen.Checked = True Then
                    If zenDataR(i).lngAra <> 0 And konDataR(i).lngAra <> 0 Then
                        Hiritu(1) = (konDataR(i).lngAra / zenDataR(i).lngAra) * 100
                    Else
                        Hiritu(1) = 0
                    End If
                Else
                    If tMokuR(i).tMkAra <> 0 And konDataR(i).lngAra <> 0 Then
                        Hiritu(1) = (konDataR(i).lngAra / tMokuR(i).tMkAra) * 100
                    Else
                        Hiritu(1) = 0
                    End If
                End If
                '伸長率用数値終了

                '*売上差額エリア
                With ws.Range(ws.Cells(14 + i, 28), ws.Cells(14 + i, 31))
                    .MergeCells = True
                    .HorizontalAlignment = -4152
                    .Value = Format(Uketori(0), strKei)
                End With

                '*売上比率エリア
                With ws.Range(ws.Cells(14 + i, 32), ws.Cells(14 + i, 34))
                    .MergeCells = True
                    .HorizontalAlignment = -4152
                    .Value = Format(Hiritu(0), strRit) & strRiF
                End With

                '*粗利差額エリア
                With ws.Range(ws.Cells(14 + i, 35), ws.Cells(14 + i, 38))
                    .MergeCells = True
                    .HorizontalAlignment = -4152
                    .Value = Format(Uketori(1), strKei)
                End With

                '*粗利比率エリア
                With ws.Range(ws.Cells(14 + i, 39), ws.Cells(14 + i, 41))
                    .MergeCells = True
                    .HorizontalAlignment = -4152
                    .Value = Format(Hiritu(1), strRit) & strRiF
                End With
                '*伸長率テーブル終了

                '合計計算
                If opZen.Checked = True Then
                    ' The comparison total sums the same source as the per-month columns, so
                    ' switching opZen changes which base is totalled.
                    Kazu(0) = Kazu(0) + zenDataR(i).lngUri
                Else
                    Kazu(0) = Kazu(0) + tMokuR(i).tMkuri
                End If

                Kazu(1) = Kazu(1) + konDataR(i).lngUri
                Kazu(2) = Kazu(2) + Uketori(0)

                If opZen.Checked = True Then
                    KazuA(0) = KazuA(0) + zenDataR(i).lngAra
                Else
                    KazuA(0) = KazuA(0) + tMokuR(i).tMkAra
                End If

                KazuA(1) = KazuA(1) + konDataR(i).lngAra
                KazuA(2) = KazuA(2) + Uketori(1)
            Next i

            '合計処理
            ws.Range(ws.Cells(26, 2), ws.Cells(26, 2)).HorizontalAlignment = -4108

            'フレーム線追加
            With ws.Range(ws.Cells(26, 2), ws.Cells(26, 41))
                ' Border styling spans the whole totals row, columns 2 to 41, the same width as
                ' the monthly rows above it.
                .Borders(8).LineStyle = 1
                .Borders(9).LineStyle = 1
            End With

            '合計部分表記
            With ws.Range(ws.Cells(26, 2), ws.Cells(26, 4))
                .MergeCells = True
                .HorizontalAlignment = -4152
                .Value = "合計"
            End With

            ' The month and this-year label cells are merged with the same spans as in the monthly
            ' rows but left without a value, so the totals row lines up with the table.
            With ws.Range(ws.Cells(26, 5), ws.Cells(26, 6))
                .MergeCells = True
                .HorizontalAlignment = -4152
            End With

            '比較対象 売上合計
            With ws.Range(ws.Cells(26, 7), ws.Cells(26, 10))
                .MergeCells = True
                .HorizontalAlignment = -4152
                ' Totals always use a fixed format that shows zero as 0, unlike the monthly rows,
                ' whose format depends on KonMonth.
                .Value = Format(Kazu(0), "###,##0")
            End With

            '比較対象 粗利合計
            With ws.Range(ws.Cells(26, 11), ws.Cells(26, 14))
                .MergeCells = True
                .HorizontalAlignment = -4152
                .Value = Format(KazuA(0), "###,##0")
            End With

            With ws.Range(ws.Cells(26, 15), ws.Cells(26, 17))
                .MergeCells = True
                .HorizontalAlignment = -4152
            End With

            With ws.Range(ws.Cells(26, 18), ws.Cells(26, 19))
                .MergeCells = True
                .HorizontalAlignment = -4152
            End With

            '今年度 売上合計
            With ws.Range(ws.Cells(26, 20), ws.Cells(26, 23))
                .MergeCells = True
                .HorizontalAlignment = -4152
                .Value = Format(Kazu(1), "###,##0")
            End With

            '今年度 粗利合計
            With ws.Range(ws.Cells(26, 24), ws.Cells(26, 27))
                .MergeCells = True
                .HorizontalAlignment = -4152
                .Value = Format(KazuA(1), "###,##0")
            End With

            '差額・比率の合計
            Kazu(2) = Kazu(1) - Kazu(0)
            KazuA(2) = KazuA(1) - KazuA(0)

            ' The total ratio is the ratio of the totals, not an average of monthly ratios:
            ' comparison 100 and 300 against current 150 and 300 gives 450 / 400 * 100 = 112.50%,
            ' while the monthly ratios 150% and 100% would average 125%.
            If Kazu(0) <> 0 And Kazu(1) <> 0 Then
                Hiritu(0) = Kazu(1) / Kazu(0) * 100
            Else
                Hiritu(0) = 0
            End If

            If KazuA(0) <> 0 And KazuA(1) <> 0 Then
                Hiritu(1) = KazuA(1) / KazuA(0) * 100
            Else
                Hiritu(1) = 0
            End If

            '売上差額 合計
            With ws.Range(ws.Cells(26, 28), ws.Cells(26, 31))
                .MergeCells = True
                .HorizontalAlignment = -4152
                .Value = Format(Kazu(2), "###,##0")
            End With

            '売上比率 合計
            With ws.Range(ws.Cells(26, 32), ws.Cells(26, 34))
                .MergeCells = True
                .HorizontalAlignment = -4152
                ' Total ratios always carry the percent sign, whatever KonMonth is.
                .Value = Format(Hiritu(0), "###0.00") & "%"
            End With

            '粗利差額 合計
            With ws.Range(ws.Cells(26, 35), ws.Cells(26, 38))
                .MergeCells = True
                .HorizontalAlignment = -4152
                .Value = Format(KazuA(2), "###,##0")
            End With

            '粗利比率 合計
            With ws.Range(ws.Cells(26, 39), ws.Cells(26, 41))
                .MergeCells = True
                .HorizontalAlignment = -4152
                .Value = Format(Hiritu(1), "###0.00") & "%"
            End With

            ' Only the local reference is cleared; the caller's worksheet object is still passed
            ' on to soGraph together with KonMonth.
            ws = Nothing

            月別データExcel = soGraph(wsName, KonMonth)

        Catch ex As Exception

            Throw

        End Try

    End Function
End Class
