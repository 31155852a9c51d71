' Builds a summary report in a new Excel workbook through late-bound COM automation, then shows it
' to the user. soExcel starts Excel and asks soHeader to lay out Sheet1. It then writes figures
' into fixed merged cells from the form's mkUri, mkAra, jsUri and jsAra values and the month count
' that keiM derives from cmbMonth.Text. After that it asks 月別データExcel to add the rows below, and
' sets up printing. Figures are formatted as text before they are written. Ratios are written as
' 0.00% whenever either operand is zero.
Partial Public Class frmSokatu
    Inherits System.Windows.Forms.Form

#Region "Excel処理"
    '********************************************************************************
    'Excel処理()
    '********************************************************************************
    Private Function soExcel() As Boolean
        ' Starts as a plain Object, so if CreateObject throws, IsComObject is false in Catch and
        ' Finally, and Quit and ReleaseComObject are skipped.
        Dim objApp As New Object()
        Dim ek As Integer = 0
        Dim sa As Long = 0
        ' Holds each percentage in turn; every block assigns it on both branches, so no earlier
        ' ratio leaks into the next cell.
        Dim d As Single = 0
        Dim hs As Long = 0

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' Excel stays hidden until Visible is set at the end, which lets the Catch block tell
            ' an unfinished session apart from one handed to the user.
            objApp = CreateObject("Excel.Application")
            With objApp
                .Workbooks.Add()
                With .Worksheets("Sheet1")
                    .Select()
                    'ヘッダー作成
                    If Not soHeader(objApp.Worksheets("Sheet1")) Then
                        Call errProc("frmSokatu-soExcel", "ヘッダー作成に失敗しました。")
                    Else
                        '当月無料***********
                        With .Range(.Cells(3, 8), .Cells(3, 12))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(mkUri, "###,###")
                        End With
                        '当月有料***********
                        With .Range(.Cells(4, 8), .Cells(4, 12))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(mkAra, "###,###")
                        End With
                        '--当月総計計算
                        With .Range(.Cells(5, 8), .Cells(5, 12))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            ' Ratio of the two current-month values as a percentage, e.g. mkUri
                            ' 200000 and mkAra 50000 give 25.00%; a zero in either gives 0.00%
                            ' rather than a division by zero.
                            If mkUri <> 0 And mkAra <> 0 Then
                                d = mkAra / mkUri * 100
                            Else
                                d = 0
                            End If
                            .Value = Format(d, "###0.00") & "%"
                        End With
                        '次月無料***********
                        With .Range(.Cells(3, 19), .Cells(3, 22))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(jsUri, "###,###")
                        End With
                        '次月有料***********
                        With .Range(.Cells(4, 19), .Cells(4, 22))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(jsAra, "###,###")
                        End With
                        '--次月総計計算
                        With .Range(.Cells(5, 19), .Cells(5, 22))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            If jsUri <> 0 And jsAra <> 0 Then
                                d = jsAra / jsUri * 100
                            Else
                                d = 0
                            End If
                            .Value = Format(d, "###0.00") & "%"
                        End With
                        '増加無料計算
                        sa = jsUri - mkUri
                        With .Range(.Cells(3, 30), .Cells(3, 33))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(sa, "###,###")
                        End With
                        '増加有料計算
                        sa = jsAra - mkAra
                        With .Range(.Cells(4, 30), .Cells(4, 33))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(sa, "###,###")
                        End With
                        With .Range(.Cells(5, 30), .Cells(5, 33))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            ' Row 5 of the difference block shows the month count from keiM
                            ' followed by 月, the same count later used to project the year.
                            .Value = keiM(cmbMonth.Text) & "月"
                        End With
                        With .Range(.Cells(3, 38), .Cells(3, 41))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            ' Columns 38 to 41 give next-month as a percentage of current-month,
                            ' e.g. jsUri 300000 over mkUri 200000 gives 150.00%.
                            If mkUri <> 0 And jsUri <> 0 Then
                                d = jsUri / mkUri * 100
                            Else
                                d = 0
                            End If
                            .Value = Format(d, "###0.00") & "%"
                        End With
                        With .Range(.Cells(4, 38), .Cells(4, 41))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            If mkAra <> 0 And jsAra <> 0 Then
                                d = jsAra / mkAra * 100
                            Else
                                d = 0
                            End If
                            .Value = Format(d, "###0.00") & "%"
                        End With

                        '［参考］無料分析***************
                        If jsUri <> 0 Then
                            ' Average per counted month; the Double result is rounded into a Long,
                            ' e.g. jsUri 300000 with keiM returning 4 gives 75000.
                            sa = jsUri / keiM(cmbMonth.Text)
                        Else
                            sa = 0
                        End If
                        With .Range(.Cells(7, 10), .Cells(7, 13))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(sa, "###,###")
                        End With

                        ' Projects the remaining months at that average, e.g. 75000 × (12 − 4) =
                        ' 600000, so row 8 shows 900000 and row 9 shows 900000 − mkUri.
                        hs = sa * (12 - keiM(cmbMonth.Text))  '年間無料増加額
                        With .Range(.Cells(8, 10), .Cells(8, 13))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(jsUri + hs, "###,###")
                        End With
                        '--合計
                        With .Range(.Cells(9, 10), .Cells(9, 13))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(jsUri + hs - mkUri, "###,###")
                        End With
                        '年間総額***********
                        Dim totalUri As Long = jsUri + hs
                        If totalUri <> 0 And mkUri <> 0 Then
                            d = totalUri / mkUri * 100
                        Else
                            d = 0
                        End If
                        With .Range(.Cells(10, 10), .Cells(10, 13))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(d, "###0.00") & "%"
                        End With

                        '［参考］有料分析***************
                        If jsAra <> 0 Then
                            ' Same projection as the first analysis, applied to jsAra and mkAra
                            ' and written to columns 18 to 21.
                            sa = jsAra / keiM(cmbMonth.Text)
                        Else
                            sa = 0
                        End If
                        With .Range(.Cells(7, 18), .Cells(7, 21))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(sa, "###,###")
                        End With

                        hs = sa * (12 - keiM(cmbMonth.Text))    '年間有料増加額
                        With .Range(.Cells(8, 18), .Cells(8, 21))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(jsAra + hs, "###,###")
                        End With
                        '--合計
                        With .Range(.Cells(9, 18), .Cells(9, 21))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(jsAra + hs - mkAra, "###,###")
                        End With
                        '年間総額***********
                        Dim totalAra As Long = jsAra + hs
                        If totalAra <> 0 And mkAra <> 0 Then
                            d = totalAra / mkAra * 100
                        Else
                            d = 0
                        End If
                        With .Range(.Cells(10, 18), .Cells(10, 21))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(d, "###0.00") & "%"
                        End With

                        ' Cross ratio of the two projected totals, e.g. 300000 over 900000 gives
                        ' 33.33%, written to row 8, columns 26 to 29.
                        If totalAra <> 0 And totalUri <> 0 Then
                            d = totalAra / totalUri * 100
                        Else
                            d = 0
                        End If
                        With .Range(.Cells(8, 26), .Cells(8, 29))
                            .MergeCells = True
                            .HorizontalAlignment = -4152 'xlRight
                            .Value = Format(d, "###0.00") & "%"
                        End With

                        'ログ行***********
                        If 月別データExcel(objApp.Worksheets("Sheet1")) Then
                            With objApp.Worksheets("Sheet1").PageSetup
                                .Orientation = 2 'xlLandscape
                                ' Zoom must be False for FitToPagesWide to take effect, so every
                                ' column prints on one page width while the length runs over as
                                ' many pages as needed.
                                .Zoom = False
                                .FitToPagesWide = 1
                                ' &P and &N are Excel footer codes for the current page and the
                                ' page count.
                                .CenterFooter = "&P/&Nﾍﾟｰｼﾞ"
                            End With
                        Else
                            soExcel = False
                            Exit Function
                        End If
                    End If
                    ' Runs after all writing so that the header, the summary cells and the rows
                    ' below share one font size.
                    .UsedRange.Font.Size = 10
                End With

                System.Windows.Forms.Cursor.Current = Cursors.Default

                ' Hands the workbook to the user; from here the Catch block no longer quits Excel.
                .Visible = True
            End With

            soExcel = True
        Catch ex As Exception
            ' Quits only a still-hidden instance, so a partly built workbook that was never shown
            ' does not leave an invisible Excel process behind; the exception is then rethrown to
            ' the caller.
            If System.Runtime.InteropServices.Marshal.IsComObject(objApp) AndAlso Not objApp.Visible Then
                objApp.Quit()
            End If
            Throw
        Finally
            ' Releases this process's reference to the Excel application in every outcome,
            ' including the early Exit Function; a visible Excel keeps running for the user.
            If System.Runtime.InteropServices.Marshal.IsComObject(objApp) Then Call System.Runtime.InteropServices.Marshal.ReleaseComObject(objApp)
            objApp = Nothing
            ' Forces a collection so that any COM wrappers still held by intermediate objects such
            ' as Workbooks, Range and PageSetup are finalized and release Excel.
            GC.Collect()
        End Try
    End Function
#End Region
End Class
