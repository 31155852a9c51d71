' Lays out the fixed headings of a summary sheet on a late-bound Excel worksheet. The sheet has a
' title row, a target/actual/progress block in rows 3–5, a simulation block in rows 7–10, and a
' three-section comparison table headed in rows 12–13. Only labels, merges, centering and borders
' are written. The date, year/month and the target-versus-previous-year wording come from the
' form's cmbNen, cmbMonth and opMk controls. The function returns True on completion, and any
' exception goes back to the caller.
Partial Public Class frmSokatu
    Inherits System.Windows.Forms.Form

    '*********************************************
    '総括表を作る
    '*********************************************
    Private Function soHeader(ByVal wsName) As Boolean
        Try
            ' Despite its name, the parameter is used as the worksheet object itself. Holding it
            ' as Object keeps every call late-bound, so it must expose Columns, Range and Cells
            ' the way an Excel worksheet does.
            Dim ws As Object = wsName
            With ws
                ' Every column from A to IV (256 columns) gets width 2, giving a grid of narrow
                ' cells. Each label below is therefore merged across several columns, and all
                ' column numbers count these narrow units.
                .Columns("A:IV").ColumnWidth = 2
                '○ 大見出し
                With .Range(.Cells(1, 2), .Cells(1, 5))
                    .MergeCells = True
                    ' The creation date is today's date in the current culture's default string
                    ' form, followed by 作成. It is stored as text, not as an Excel date.
                    .Value = System.DateTime.Today & "作成"
                End With

                With .Range(.Cells(1, 13), .Cells(1, 20))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "総括表"
                    .Font.Size = 12
                End With

                With .Range(.Cells(1, 29), .Cells(1, 33))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    ' The year and month are taken as-is from the combo boxes' text, with no
                    ' validation, so whatever is typed there appears in the heading.
                    .Value = Me.cmbNen.Text & "年" & Me.cmbMonth.Text & "月度分"
                End With

                ' The target block uses a three-row merged label in columns 2–3, with one-row
                ' labels for sales, gross profit and margin in columns 4–7. The rest of the row,
                ' up to column 22, falls inside the border drawn below.
                With .Range(.Cells(3, 2), .Cells(5, 3))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "目標"
                End With
                With .Range(.Cells(3, 4), .Cells(3, 7))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "売上"
                End With
                With .Range(.Cells(4, 4), .Cells(4, 7))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "粗利"
                End With
                With .Range(.Cells(5, 4), .Cells(5, 7))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "粗利率"
                End With

                With .Range(.Cells(3, 13), .Cells(5, 14))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "実績"
                End With
                With .Range(.Cells(3, 15), .Cells(3, 18))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "売上"
                End With
                With .Range(.Cells(4, 15), .Cells(4, 18))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "粗利"
                End With
                With .Range(.Cells(5, 15), .Cells(5, 18))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "粗利率"
                End With

                ' The progress block's merged label and difference labels occupy columns 24–29.
                ' The achievement-rate labels in columns 34–37 use only rows 3 and 4, so their
                ' border stops at row 4.
                With .Range(.Cells(3, 24), .Cells(5, 25))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "進捗"
                End With
                With .Range(.Cells(3, 26), .Cells(3, 29))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "売上差額"
                End With
                With .Range(.Cells(4, 26), .Cells(4, 29))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "粗利差額"
                End With
                With .Range(.Cells(5, 26), .Cells(5, 29))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "経過月"
                End With
                With .Range(.Cells(3, 34), .Cells(3, 37))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "売上達成率"
                End With
                With .Range(.Cells(4, 34), .Cells(4, 37))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "粗利達成率"
                End With

                ' The simulation block has a four-row merged label in columns 2–5, sales-side
                ' labels in columns 6–9 and gross-profit labels in columns 14–17, all inside the
                ' border over columns 2–21.
                With .Range(.Cells(7, 2), .Cells(10, 5))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "ｼﾐｭﾚｰｼｮﾝ"
                End With
                With .Range(.Cells(7, 6), .Cells(7, 9))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "平均売上"
                End With
                With .Range(.Cells(8, 6), .Cells(8, 9))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "予想売上"
                End With
                With .Range(.Cells(9, 6), .Cells(9, 9))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "売上差額"
                End With
                With .Range(.Cells(10, 6), .Cells(10, 9))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "予想売上達成"
                End With
                With .Range(.Cells(7, 14), .Cells(7, 17))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "平均粗利"
                End With
                With .Range(.Cells(8, 14), .Cells(8, 17))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "予想粗利"
                End With
                With .Range(.Cells(9, 14), .Cells(9, 17))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "粗利差額"
                End With
                With .Range(.Cells(10, 14), .Cells(10, 17))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "予想粗利達成"
                End With
                ' The predicted gross margin label stands alone in row 8. It gets its own bordered
                ' strip across columns 22–29.
                With .Range(.Cells(8, 22), .Cells(8, 25))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "予想粗利率"
                End With

                ' Setting LineStyle to 1 (xlContinuous) on a range's whole Borders collection
                ' draws every edge and inner gridline. Each box therefore becomes a grid, and
                ' these ranges must be widened if a block grows.
                .Range(.Cells(3, 2), .Cells(5, 22)).Borders.LineStyle = 1
                .Range(.Cells(3, 24), .Cells(5, 33)).Borders.LineStyle = 1
                .Range(.Cells(3, 34), .Cells(4, 41)).Borders.LineStyle = 1
                .Range(.Cells(7, 2), .Cells(10, 21)).Borders.LineStyle = 1
                .Range(.Cells(8, 22), .Cells(8, 29)).Borders.LineStyle = 1

                ' Borders(8) and Borders(9) are the top and bottom edges. Row 12 is boxed across
                ' columns 2–41 without inner lines.
                With .Range(.Cells(12, 2), .Cells(12, 41))
                    .Borders(8).LineStyle = 1
                    .Borders(9).LineStyle = 1
                End With
                ' Borders(7) is the left edge. Vertical lines at columns 15 and 28 run from row 12
                ' to row 26 (15 rows: two heading rows plus 13 below), splitting the table into
                ' sections at columns 2–14, 15–27 and 28–41.
                .Range(.Cells(12, 15), .Cells(26, 15)).Borders(7).LineStyle = 1
                .Range(.Cells(12, 28), .Cells(26, 28)).Borders(7).LineStyle = 1

                With .Range(.Cells(12, 2), .Cells(12, 14))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    ' When opMk is checked, the left section compares against targets; otherwise
                    ' it compares against the previous year. The same switch picks the rate labels
                    ' in row 13, so all three checks must agree.
                    If Me.opMk.Checked Then
                        .Value = "目標"
                    Else
                        .Value = "前年"
                    End If
                End With
                With .Range(.Cells(12, 15), .Cells(12, 27))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "当年"
                End With
                With .Range(.Cells(12, 28), .Cells(12, 41))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "差額"
                End With

                ' In row 13, the left and middle sections each use year 3, month 2, sales 4 and
                ' gross profit 4 columns, totalling 13. These widths must match the section bounds
                ' of 2–14 and 15–27.
                With .Range(.Cells(13, 2), .Cells(13, 4))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "年度"
                End With
                With .Range(.Cells(13, 5), .Cells(13, 6))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "月"
                End With
                With .Range(.Cells(13, 7), .Cells(13, 10))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "売上"
                End With
                With .Range(.Cells(13, 11), .Cells(13, 14))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "粗利"
                End With
                With .Range(.Cells(13, 15), .Cells(13, 17))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "年度"
                End With
                With .Range(.Cells(13, 18), .Cells(13, 19))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "月"
                End With
                With .Range(.Cells(13, 20), .Cells(13, 23))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "売上"
                End With
                With .Range(.Cells(13, 24), .Cells(13, 27))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "粗利"
                End With
                ' The difference section alternates sales 4, rate 3, gross profit 4 and rate 3
                ' columns, which fills the 14 columns from 28 to 41.
                With .Range(.Cells(13, 28), .Cells(13, 31))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "売上"
                End With
                With .Range(.Cells(13, 32), .Cells(13, 34))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    If Me.opMk.Checked Then
                        .Value = "達成率"
                    Else
                        .Value = "前年比"
                    End If
                End With
                With .Range(.Cells(13, 35), .Cells(13, 38))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "粗利"
                End With
                With .Range(.Cells(13, 39), .Cells(13, 41))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    If Me.opMk.Checked Then
                        .Value = "達成率"
                    Else
                        .Value = "前年比"
                    End If
                End With

            End With
            ' True is returned only after every step succeeds. Failures are rethrown rather than
            ' turned into False, so callers never see False from this function.
            Return True
        Catch ex As Exception
            ' A bare Throw keeps the original exception and its stack trace for the caller.
            Throw
        End Try
    End Function
End Class
