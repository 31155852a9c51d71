' Fills the summary screen: soDispFunc turns the totals in sokatuR into target, actual,
' difference, achievement and year-end projection text boxes, then rebuilds soView with one row
' per entry of tMokuR plus a totals row. Each row compares konDataR either with the monthly
' targets in tMokuR or with the prior-year figures in zenDataR, depending on opMk. arrayVal finds
' the position of the month in cmbMonth within konDataR, and that position decides which rows show
' zeros and which show blanks. tMokuR, konDataR and zenDataR are read at the same index, so the
' other two lists must have at least as many entries as tMokuR.
Option Strict Off
Option Explicit On

Partial Public Class frmSokatu
    Inherits System.Windows.Forms.Form

    '
    '   ----- 総括表示 -----
    '
    Private Function soDispFunc() As Boolean
        '------------------------------
        '   総括表示
        '------------------------------
        Dim xxRow, xxKj As Integer
        ' Format strings are chosen per row in the loop below, and the totals row reuses whatever
        ' the last row set.
        Dim fMokTM, fKonKM As String
        Dim fSMk1 As String
        ' fKeikan holds a difference or a monthly average, jRsa the projection for the remaining
        ' months, and vRitu and zkRitu the projected yearly sales and gross profit. A fractional
        ' quotient stored in these Longs is rounded to even, so 1,000,005 / 2 becomes 500,002.
        Dim fKeikan, vRitu, jRsa, zkRitu As Long
        Dim sRitu As Single
        Dim itmx As ListViewItem

        '金額
        fKeikan = 0
        jRsa = 0
        ' Index 0 holds the comparison base (target or prior year), 1 the actual figure and 2
        ' their difference; each array starts as three zeros.
        Dim gUri(2) As Long
        Dim gAra(2) As Long

        '集計集計表
        xxKj = 0
        Try
            With Me
                .txt売上目標.Text = Format(sokatuR.mkUri, "#,##0")
                .txt粗利目標.Text = Format(sokatuR.mkAra, "#,##0")

                '目標粗利率
                If sokatuR.mkUri <> 0 And sokatuR.mkAra <> 0 Then
                    ' The ratio is computed only when both operands are nonzero, so a zero target
                    ' gives 0% instead of a Double division by zero. For example, 300,000 /
                    ' 1,200,000 gives 25.00%.
                    sRitu = (sokatuR.mkAra / sokatuR.mkUri) * 100
                Else
                    sRitu = 0
                End If
                ' "###0.00" always prints an integer digit and two decimals, so 25 shows as
                ' "25.00%".
                .txt目標粗利率.Text = Format(sRitu, "###0.00") & "%"

                '発生高合計
                .txt売上.Text = Format(sokatuR.jsUri, "#,##0")
                .txt粗利.Text = Format(sokatuR.jsAra, "#,##0")

                '粗利率
                If sokatuR.jsUri <> 0 And sokatuR.jsAra <> 0 Then
                    sRitu = (sokatuR.jsAra / sokatuR.jsUri) * 100
                Else
                    sRitu = 0
                End If
                .txt粗利率.Text = Format(sRitu, "###0.00") & "%"

                '売上差額
                fKeikan = sokatuR.jsUri - sokatuR.mkUri
                ' A result below target comes out negative and is displayed with a minus sign.
                .txt売上差額.Text = Format(fKeikan, "#,##0")

                '粗利差額
                fKeikan = sokatuR.jsAra - sokatuR.mkAra
                .txt粗利差額.Text = Format(fKeikan, "#,##0")

                ' keiM's result is used below as the divisor for the monthly averages and is
                ' subtracted from 12 to get the months left in the year.
                .txt経過月.Text = keiM(cmbMonth.Text)   '経過月

                '売上達成
                If sokatuR.mkUri <> 0 And sokatuR.jsUri <> 0 Then
                    sRitu = (sokatuR.jsUri / sokatuR.mkUri) * 100
                Else
                    sRitu = 0
                End If
                .txt売上達成.Text = Format(sRitu, "###0.00") & "%"

                '粗利達成
                If sokatuR.mkAra <> 0 And sokatuR.jsAra <> 0 Then
                    sRitu = (sokatuR.jsAra / sokatuR.mkAra) * 100
                Else
                    sRitu = 0
                End If
                .txt粗利達成.Text = Format(sRitu, "###0.00") & "%"

                '平均売上
                If sokatuR.jsUri <> 0 Then
                    ' Average monthly sales is actual sales divided by the elapsed months; for
                    ' example, 9,000,000 over 3 months gives 3,000,000.
                    fKeikan = sokatuR.jsUri / keiM(cmbMonth.Text)
                Else
                    fKeikan = 0
                End If
                .txt平均売上.Text = Format(fKeikan, "#,##0")

                '予想売上
                jRsa = fKeikan * (12 - keiM(cmbMonth.Text))
                ' The projected year total is actual plus average times the remaining months:
                ' 9,000,000 + 3,000,000 × 9 = 36,000,000.
                .txt予想売上.Text = Format(sokatuR.jsUri + jRsa, "#,##0")

                '差額
                .txt予想売上差額.Text = Format(sokatuR.jsUri + jRsa - sokatuR.mkUri, "#,##0")

                ' vRitu keeps the projected sales because fKeikan and jRsa are overwritten by the
                ' gross profit steps, and the projected margin rate below divides by it. For
                ' example, 36,000,000 against a 40,000,000 target gives 90.00%.
                vRitu = sokatuR.jsUri + jRsa
                '予想売上達成率 = 金額 ÷ 目標売上
                If vRitu <> 0 And sokatuR.mkUri <> 0 Then
                    sRitu = (vRitu / sokatuR.mkUri) * 100
                Else
                    sRitu = 0
                End If
                .txt予想売上達成率.Text = Format(sRitu, "###0.00") & "%"

                '平均粗利
                If sokatuR.jsAra <> 0 Then
                    ' This overwrites the sales average in fKeikan, so every sales-based field
                    ' must already be filled before this point.
                    fKeikan = sokatuR.jsAra / keiM(cmbMonth.Text)
                Else
                    fKeikan = 0
                End If
                .txt平均粗利.Text = Format(fKeikan, "#,##0")

                '予想粗利
                jRsa = fKeikan * (12 - keiM(cmbMonth.Text))
                ' Unlike the "#,##0" fields, "###,###" shows a projected gross profit of zero as
                ' an empty box.
                .txt予想粗利.Text = Format(sokatuR.jsAra + jRsa, "###,###")

                '差額
                .txt予想粗利差額.Text = Format(sokatuR.jsAra + jRsa - sokatuR.mkAra, "#,##0")

                zkRitu = sokatuR.jsAra + jRsa
                '予想粗利達成率
                If zkRitu <> 0 And sokatuR.mkAra <> 0 Then
                    sRitu = (zkRitu / sokatuR.mkAra) * 100
                Else
                    sRitu = 0
                End If
                .txt予想粗利達成率.Text = Format(sRitu, "###0.00") & "%"

                '予想粗利率
                If zkRitu <> 0 And vRitu <> 0 Then
                    ' The projected margin rate is projected gross profit over projected sales, so
                    ' 9,000,000 / 36,000,000 gives 25.00%.
                    sRitu = (zkRitu / vRitu) * 100
                Else
                    sRitu = 0
                End If
                .txt予想粗利率.Text = Format(sRitu, "###0.00") & "%"

                '明細
                With .soView
                    ' Clearing first makes each call rebuild the list instead of adding to the
                    ' rows already there.
                    .Items.Clear()
                    ' If cmbMonth matches no strMonth in konDataR, arrayVal returns 0, and only
                    ' the first row then gets the zero-showing formats.
                    xxKj = arrayVal(konDataR)
                    For xxRow = 0 To tMokuR.Count - 1
                        ' Rows up to and including the selected month use formats that print 0 as
                        ' "0" or "0.00". Later rows use "###,###" and "####.##", which print zero
                        ' as an empty string, so months without data stay blank.
                        If xxRow <= xxKj Then
                            fMokTM = "###,##0"
                            fKonKM = "###0.00"
                            fSMk1 = "%"
                        Else
                            fMokTM = "###,###"
                            fKonKM = "####.##"
                            fSMk1 = ""
                        End If
                        itmx = New System.Windows.Forms.ListViewItem
                        ' Both branches build the same ten columns: label, base sales, base
                        ' profit, actual year-month, actual sales, actual profit, sales
                        ' difference, sales rate, profit difference and profit rate. This keeps
                        ' the columns aligned whichever comparison is chosen.
                        If opMk.Checked = True Then
                            '年月
                            itmx.Text = tMokuR(xxRow).tNen & sMark & tMokuR(xxRow).tMonth   '年月

                            '対象月目標
                            itmx.SubItems.Add(Format(tMokuR(xxRow).tMkuri, fMokTM))   '売上
                            itmx.SubItems.Add(Format(tMokuR(xxRow).tMkara, fMokTM))   '粗利

                            '実績
                            itmx.SubItems.Add(konDataR(xxRow).strNen & sMark & konDataR(xxRow).strMonth)
                            itmx.SubItems.Add(Format(konDataR(xxRow).lngUri, fMokTM))
                            itmx.SubItems.Add(Format(konDataR(xxRow).lngAra, fMokTM))

                            '売上差額
                            fKeikan = konDataR(xxRow).lngUri - tMokuR(xxRow).tMkuri
                            itmx.SubItems.Add(Format(fKeikan, fMokTM))

                            '達成率
                            If konDataR(xxRow).lngUri <> 0 And tMokuR(xxRow).tMkuri <> 0 Then
                                sRitu = (konDataR(xxRow).lngUri / tMokuR(xxRow).tMkuri) * 100
                            Else
                                sRitu = 0
                            End If
                            ' A zero rate gets no "%", so in blank-format rows the cell stays
                            ' empty instead of showing a lone "%".
                            If sRitu = 0 Then
                                itmx.SubItems.Add(Format(sRitu, fKonKM))
                            Else
                                itmx.SubItems.Add(Format(sRitu, fKonKM) & "%")
                            End If

                            '粗利差額
                            fKeikan = konDataR(xxRow).lngAra - tMokuR(xxRow).tMkara
                            itmx.SubItems.Add(Format(fKeikan, fMokTM))

                            '達成率 = 実績粗利 ÷ 目標粗利 × 100
                            If konDataR(xxRow).lngAra <> 0 And tMokuR(xxRow).tMkara <> 0 Then
                                sRitu = (konDataR(xxRow).lngAra / tMokuR(xxRow).tMkara) * 100
                            Else
                                sRitu = 0
                            End If
                            If sRitu = 0 Then
                                itmx.SubItems.Add(Format(sRitu, fKonKM))
                            Else
                                itmx.SubItems.Add(Format(sRitu, fKonKM) & "%")
                            End If

                            .Items.Add(itmx)

                            '合計
                            gUri(0) += tMokuR(xxRow).tMkuri
                            gUri(1) += konDataR(xxRow).lngUri
                            gUri(2) += konDataR(xxRow).lngUri - tMokuR(xxRow).tMkuri

                            gAra(0) += tMokuR(xxRow).tMkara
                            gAra(1) += konDataR(xxRow).lngAra
                            gAra(2) += konDataR(xxRow).lngAra - tMokuR(xxRow).tMkara

                        Else

                            '年月
                            itmx.Text = zenDataR(xxRow).strNen & sMark & zenDataR(xxRow).strMonth   '年月

                            '前年実績
                            itmx.SubItems.Add(Format(zenDataR(xxRow).lngUri, fMokTM))   '売上
                            itmx.SubItems.Add(Format(zenDataR(xxRow).lngAra, fMokTM))   '粗利


                            '実績
                            itmx.SubItems.Add(konDataR(xxRow).strNen & sMark & konDataR(xxRow).strMonth)
                            itmx.SubItems.Add(Format(konDataR(xxRow).lngUri, fMokTM))
                            itmx.SubItems.Add(Format(konDataR(xxRow).lngAra, fMokTM))

                            '売上差額
                            fKeikan = konDataR(xxRow).lngUri - zenDataR(xxRow).lngUri
                            itmx.SubItems.Add(Format(fKeikan, fMokTM))

                            '達成率
                            If konDataR(xxRow).lngUri <> 0 And zenDataR(xxRow).lngUri <> 0 Then
                                sRitu = (konDataR(xxRow).lngUri / zenDataR(xxRow).lngUri) * 100
                            Else
                                sRitu = 0
                            End If
                            If sRitu = 0 Then
                                itmx.SubItems.Add(Format(sRitu, fKonKM))
                            Else
                                itmx.SubItems.Add(Format(sRitu, fKonKM) & "%")
                            End If

                            '粗利差額
                            fKeikan = konDataR(xxRow).lngAra - zenDataR(xxRow).lngAra
                            itmx.SubItems.Add(Format(fKeikan, fMokTM))

                            '達成率 = 実績粗利 ÷ 前年粗利 × 100
                            If konDataR(xxRow).lngAra <> 0 And zenDataR(xxRow).lngAra <> 0 Then
                                sRitu = (konDataR(xxRow).lngAra / zenDataR(xxRow).lngAra) * 100
                            Else
                                sRitu = 0
                            End If
                            If sRitu = 0 Then
                                itmx.SubItems.Add(Format(sRitu, fKonKM))
                            Else
                                itmx.SubItems.Add(Format(sRitu, fKonKM) & "%")
                            End If

                            .Items.Add(itmx)

                            '前年
                            gUri(0) += zenDataR(xxRow).lngUri
                            gUri(1) += konDataR(xxRow).lngUri
                            gUri(2) += konDataR(xxRow).lngUri - zenDataR(xxRow).lngUri

                            gAra(0) += zenDataR(xxRow).lngAra
                            gAra(1) += konDataR(xxRow).lngAra
                            gAra(2) += konDataR(xxRow).lngAra - zenDataR(xxRow).lngAra

                        End If
                    Next xxRow

                    '合計表示
                    itmx = New System.Windows.Forms.ListViewItem
                    itmx.Text = "【合計】"
                    ' The totals use the formats left by the last loop pass, so if the final row
                    ' is after the selected month, zero totals show blank. With an empty tMokuR
                    ' these formats are still Nothing.
                    itmx.SubItems.Add(Format(gUri(0), fMokTM))
                    itmx.SubItems.Add(Format(gAra(0), fMokTM))
                    ' An empty cell sits under the actual year-month column so the later cells
                    ' line up with the row columns.
                    itmx.SubItems.Add("")
                    itmx.SubItems.Add(Format(gUri(1), fMokTM))
                    itmx.SubItems.Add(Format(gAra(1), fMokTM))
                    itmx.SubItems.Add(Format(gUri(2), fMokTM))

                    '達成率
                    If gUri(1) <> 0 And gUri(0) <> 0 Then
                        ' The total rate comes from the summed amounts, not from an average of the
                        ' row rates. Rows of 100/200 and 300/200 give 400/400 = 100.00%, not the
                        ' 125% an average would give.
                        sRitu = (gUri(1) / gUri(0)) * 100
                    Else
                        sRitu = 0
                    End If
                    If sRitu = 0 Then
                        itmx.SubItems.Add(Format(sRitu, fKonKM))
                    Else
                        itmx.SubItems.Add(Format(sRitu, fKonKM) & "%")
                    End If

                    itmx.SubItems.Add(Format(gAra(2), fMokTM))   '粗利差額

                    '達成率
                    If gAra(1) <> 0 And gAra(0) <> 0 Then
                        sRitu = (gAra(1) / gAra(0)) * 100
                    Else
                        sRitu = 0
                    End If
                    If sRitu = 0 Then
                        itmx.SubItems.Add(Format(sRitu, fKonKM))   '達成率
                    Else
                        itmx.SubItems.Add(Format(sRitu, fKonKM) & "%")   '達成率
                    End If

                    .Items.Add(itmx)
                End With
            End With

            ' Success is the only way out with a value: the Catch rethrows with its stack kept, so
            ' the function never returns False and the caller sees any failure as an exception.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Scans the list in order and returns the index of the first element whose strMonth equals
    ''' cmbMonth.Text. It returns 0 when nothing matches or the list is empty, because an Integer
    ''' set to Nothing is 0. The list is passed ByRef but never changed.
    ''' </summary>
    Private Function arrayVal(ByRef syuData As ArrayList) As Integer
        Dim Ret As Integer = Nothing
        Dim i As Integer = 0
        Try
            For i = 0 To syuData.Count - 1
                ' The elements are read as Object, so strMonth is resolved at run time under
                ' Option Strict Off, and an element without that member throws. The comparison is
                ' on the exact text, so cmbMonth must carry the same text as the stored month.
                If cmbMonth.Text = syuData(i).strMonth Then
                    Ret = i
                    Exit For
                End If
            Next
            Return Ret
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
