'2008.09.14 表示方法変更
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

#Region "エクセル出力:Private Function bunExcel"
    ''' <summary>
    ''' エクセルへ売上データを出力。
    ''' </summary>
    ''' <param name="objExcel">Excelアプリケーション</param>
    ''' <param name="FS30ArrayList">売上データ配列</param>
    ''' <returns>True=成功、False=失敗</returns>
    Private Function bunExcel(ByVal objExcel As Object, _
                     ByRef FS30ArrayList As ArrayList) As Boolean
        ' longRow is the worksheet row being written. It is set to 3 before the loop and raised
        ' before each write, so the first data row lands on row 4, and after the loop plus one it
        ' points at the total row.
        Dim longRow As Long = 0       '列行№
        Dim longGyo As Long = 0
        ' The last element of FS30ArrayList is read as the totals record, so the list must hold at
        ' least one element. An empty list gives -1 here, and the reads of the totals below then
        ' throw, which the Catch rethrows.
        Dim longLastGyoNo As Long = FS30ArrayList.Count - 1 '最終行番号
        Dim sngPar As Single = 0
        Dim gakuMasterFS40 As ArrayList     '学科配列
        Dim tmpFS30 As ArrayList             'FS30一時テーブル
        Dim tmpFS40 As ArrayList
        Dim longGokeiM As Long = 0 '売上合計(累計)
        Dim longGokeiR As Long = 0 '粗利額合計(累計)
        Dim longGokeiMR As Long = 0 '粗利額合計(月)
        Dim longGokeiMM As Long = 0 '売上合計(月)
        Dim intIndex As Integer = 0

        Try

            Dim strSQL As String = Nothing
            ' All three lists are built fresh on each call, so nothing carries over from an
            ' earlier export.
            gakuMasterFS40 = New ArrayList()
            tmpFS30 = New ArrayList()
            tmpFS40 = New ArrayList()

            '学科ｺｰﾄﾞ→ArrayList格納
            strSQL = "select * from FS40 order by FS40010"
            ' If the lookup of FS40 fails, the function returns False before anything is written
            ' to Excel.
            If FETCHCLS.fetchFS40(strSQL, gakuMasterFS40) = False Then
                Return False
            End If

            ' tmpFS40 holds only the codes, in the same order as gakuMasterFS40. A position found
            ' by IndexOf on tmpFS40 therefore indexes the matching master record directly.
            For intIndex = 0 To gakuMasterFS40.Count - 1
                tmpFS40.Add(gakuMasterFS40(intIndex).FS40010R)   '学科ｺｰﾄﾞ
            Next

            '数量計算フラグ=1を外したArrayList生成
            If bunKeiAdd(FS30ArrayList, tmpFS30, False) Then

                '総合計算の為、最終レコードの合計値を退避
                longGokeiMM = FS30ArrayList(longLastGyoNo).syMuri
                ' The footer and the composition ratios use these totals from the original list's
                ' last record. They are not a sum of the rows written below, so the row
                ' percentages are shares of that record's figures.
                longGokeiMR = FS30ArrayList(longLastGyoNo).syMara

                longGokeiM = FS30ArrayList(longLastGyoNo).syRuri
                longGokeiR = FS30ArrayList(longLastGyoNo).syRara

                'グラフ用アクティブシートの取得
                Dim xlsTorihikiSheet2 As Object
                ' All output, the formatting and both graphs go to the worksheet named Sheet2.
                ' Selecting it makes it the active sheet.
                xlsTorihikiSheet2 = objExcel.Worksheets("Sheet2")
                xlsTorihikiSheet2.Select()


                'フォーマット
                If Not bunFormat(objExcel.Worksheets("Sheet2")) Then
                    ' After a failure, only errProc is called. The sheet body is skipped and
                    ' control continues at the cleanup that shows Excel.
                    errProc("frmUriSyohin-bunExcel", "ｼｰﾄ定義に失敗しました。")
                Else

                    '見出し
                    If Not bunHeader(objExcel.Worksheets("Sheet2")) Then
                        errProc("frmUriSyohin-bunExcel", "見出し作成に失敗しました。")
                    Else

                        '2008.09.14 ﾃﾞﾌｫﾙﾄで 3行目から詰めて出力に変更
                        longRow = 3

                        'tmpFS30をもとに配列書き込み
                        For intIndex = 0 To tmpFS30.Count - 1

                            '売上の場合のみ出力（累計の売上または粗利額が0以外ならば）
                            '2008.04.02 追加
                            If tmpFS30(intIndex).bunRuri <> 0 Or tmpFS30(intIndex).bunRara <> 0 Then

                                ' Only rows whose cumulative sales or gross profit is nonzero
                                ' raise longRow. Skipped records leave no gaps on the sheet.
                                longRow = longRow + 1
                                'ｺｰﾄﾞ
                                xlsTorihikiSheet2.Cells(longRow, 1).Value = tmpFS30(intIndex).bunCd

                                '内容(学科ｺｰﾄﾞが設定されている場合のみ)
                                longGyo = tmpFS40.IndexOf(tmpFS30(intIndex).bunCd)
                                ' IndexOf returns -1 for a code missing from FS40, and then column
                                ' 2 stays blank.
                                If Not longGyo = -1 Then
                                    xlsTorihikiSheet2.Cells(longRow, 2).Value = gakuMasterFS40(longGyo).FS40020R
                                End If

                                xlsTorihikiSheet2.Cells(longRow, 3).Value = Format(tmpFS30(intIndex).bunMuri, "###,##0")  '売数量(自月)

                                xlsTorihikiSheet2.Cells(longRow, 4).Value = Format(tmpFS30(intIndex).bunMara, "###,##0")  '粗利額(自月)

                                '売粗利率(自月)　売数量(自月)≠0 And 売粗利額(自月)≠0の場合のみ
                                If tmpFS30(intIndex).bunMuri <> 0 And tmpFS30(intIndex).bunMara <> 0 Then
                                    ' VB's / operator divides in floating point, so there is no
                                    ' integer truncation. Example: bunMara 300 and bunMuri 1200
                                    ' give 25, written as "25.00%". A zero in either value yields
                                    ' 0 rather than a division error.
                                    sngPar = tmpFS30(intIndex).bunMara / tmpFS30(intIndex).bunMuri * 100
                                Else
                                    sngPar = 0
                                End If

                                xlsTorihikiSheet2.Cells(longRow, 5).Value = Format(sngPar, "###0.00") & "%"

                                xlsTorihikiSheet2.Cells(longRow, 6).Value = Format(tmpFS30(intIndex).bunRuri, "###,##0")  '売数量(累計)

                                xlsTorihikiSheet2.Cells(longRow, 7).Value = Format(tmpFS30(intIndex).bunRara, "###,##0") '粗利額(累計)

                                '売粗利率(累計)　売数量(累計)≠0 And 売粗利額(累計)≠0の場合のみ
                                If tmpFS30(intIndex).bunRuri <> 0 And tmpFS30(intIndex).bunRara <> 0 Then
                                    sngPar = tmpFS30(intIndex).bunRara / tmpFS30(intIndex).bunRuri * 100
                                Else
                                    sngPar = 0
                                End If

                                xlsTorihikiSheet2.Cells(longRow, 8).Value = Format(sngPar, "###0.00") & "%"

                                '数量構成比(累計)　売数量(累計)≠0の場合のみ
                                If tmpFS30(intIndex).bunRuri <> 0 And longGokeiM <> 0 Then
                                    ' This is the record's share of the cumulative sales total.
                                    ' Example: bunRuri 500 against longGokeiM 2000 gives 25, shown
                                    ' as "25.00%".
                                    sngPar = (tmpFS30(intIndex).bunRuri / longGokeiM) * 100
                                Else
                                    sngPar = 0
                                End If

                                xlsTorihikiSheet2.Cells(longRow, 9).Value = Format(sngPar, "###0.00") & "%"

                                '粗利額構成比(累計)　粗利額(累計)≠0の場合のみ
                                If tmpFS30(intIndex).bunRara <> 0 And longGokeiR <> 0 Then
                                    ' This is the same share calculation applied to cumulative
                                    ' gross profit, against longGokeiR.
                                    sngPar = (tmpFS30(intIndex).bunRara / longGokeiR) * 100
                                Else
                                    sngPar = 0
                                End If

                                xlsTorihikiSheet2.Cells(longRow, 10).Value = Format(sngPar, "###0.00") & "%"

                            End If
                        Next

                        ' This row follows the last data row and becomes the total row. If no
                        ' record qualified, it is row 4.
                        longRow = longRow + 1

                        '罫線設定
                        With xlsTorihikiSheet2.Range(xlsTorihikiSheet2.Cells(longRow, 1), xlsTorihikiSheet2.Cells(longRow, 10))
                            ' The total row is marked off by lines above and below it, across
                            ' columns 1 to 10.
                            .Borders(8).LineStyle = 1   '上罫線(実線)
                            .Borders(9).LineStyle = 1   '下罫線(実線)
                        End With

                        Dim rngLAST As Object '書式設定
                        ' Columns 1 and 2 of the total row are centred, so the "合計" label sits in
                        ' the middle.
                        rngLAST = xlsTorihikiSheet2.Range(xlsTorihikiSheet2.Cells(longRow, 1), xlsTorihikiSheet2.Cells(longRow, 2))

                        'センタリング
                        rngLAST.HorizontalAlignment = -4108

                        '合計
                        xlsTorihikiSheet2.Cells(longRow, 2).Value = "合計"

                        '売上高（月）
                        xlsTorihikiSheet2.Cells(longRow, 3).Value = Format(longGokeiMM, "###,##0")

                        '粗利額（月）
                        xlsTorihikiSheet2.Cells(longRow, 4).Value = Format(longGokeiMR, "###,##0")

                        '割合（月）
                        If longGokeiMM <> 0 And longGokeiMR <> 0 Then
                            ' The monthly ratio uses the saved totals. Example: 1,000,000 sales
                            ' and 250,000 gross profit give "25.00%".
                            sngPar = (longGokeiMR / longGokeiMM) * 100
                        Else
                            sngPar = 0
                        End If
                        xlsTorihikiSheet2.Cells(longRow, 5).Value = Format(sngPar, "###0.00") & "%"

                        '売上高（累計）
                        xlsTorihikiSheet2.Cells(longRow, 6).Value = Format(longGokeiM, "###,##0")

                        '粗利額（累計）
                        xlsTorihikiSheet2.Cells(longRow, 7).Value = Format(longGokeiR, "###,##0")

                        '割合（累）
                        If longGokeiM <> 0 And longGokeiR <> 0 Then
                            ' The cumulative ratio works the same way, using the cumulative
                            ' totals.
                            sngPar = (longGokeiR / longGokeiM) * 100
                        Else
                            sngPar = 0
                        End If
                        xlsTorihikiSheet2.Cells(longRow, 8).Value = Format(sngPar, "###0.00") & "%"


                        'ページ設定
                        With objExcel.Worksheets("Sheet2").PageSetup
                            .Orientation = 2 '用紙方向(横)
                            ' Zoom must be False for the FitToPages settings to take effect in
                            ' Excel.
                            .Zoom = False   '拡大率
                            .FitToPagesTall = False '縦のページ数は自動
                            .FitToPagesWide = 1     '横1ページに合わせて印刷
                            ' &P and &N are Excel footer codes for the current page and the total
                            ' page count.
                            .CenterFooter = "&P/&Nﾍﾟｰｼﾞ"
                        End With

                        'ﾌｫﾝﾄｻｲｽﾞ10に変更後書き込み
                        With xlsTorihikiSheet2.UsedRange
                            ' UsedRange covers every cell written so far, including the header.
                            ' The size is therefore set after all values are in place.
                            .Font.Size = 10
                        End With

                        ' Each graph routine receives tmpFS30 and the total row number, so it can
                        ' find the extent of the data rows.
                        If bunUriGraph(objExcel.Worksheets("Sheet2"), tmpFS30, longRow) = False Then
                            bunExcel = False
                        Else
                            ' The gross-profit graph is drawn only when cumulative gross profit is
                            ' nonzero.
                            If longGokeiR <> 0 Then
                                '累グラフ作成
                                If bunAraGraph(objExcel.Worksheets("Sheet2"), tmpFS30, longRow) = False Then
                                    ' Returning here skips the cleanup below, so neither the
                                    ' cursor reset nor the Excel visibility change runs.
                                    Return False
                                End If
                            End If
                        End If

                    End If
                End If

                xlsTorihikiSheet2 = Nothing
                Cursor.Current = System.Windows.Forms.Cursors.Default

                ' Excel is made visible only after the sheet has been filled.
                objExcel.Visible = True

            End If

            Return True

        Catch ex As Exception
            ' Throw without an argument rethrows the original exception with its stack trace, so
            ' the caller handles every error.
            Throw
        End Try

    End Function
#End Region

End Class
