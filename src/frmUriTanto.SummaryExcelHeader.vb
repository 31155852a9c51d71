' Writes the title line and two heading rows of a per-salesperson sales summary onto a worksheet
' passed in as a late-bound Object. It takes the period text from the cmbNen and cmbMonth controls
' and from keiM. It returns True on success; any error is rethrown unchanged.
Option Strict Off
Option Explicit On
Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form

    '　ヘッダー出力
    Private Function tanHeader(ByVal wsName As Object) As Boolean

        Try

            ' wsName must expose Range and Cells; because Option Strict is Off these calls bind at
            ' run time, so a wrong object type fails only when the code runs.
            With wsName
                With .Range(.Cells(1, 3), .Cells(1, 4))
                    .MergeCells = True
                    .HorizontalAlignment = -4108       '中央揃え
                    .Value = "担当者別売上管理表"
                End With

                With .Range(.Cells(1, 10), .Cells(1, 10))
                    .HorizontalAlignment = -4108       '中央揃え
                    ' The combo texts are joined as they stand, with no validation.
                    .Value = cmbNen.Text & "年" & cmbMonth.Text & "月度分"
                End With

                With .Range(.Cells(1, 12), .Cells(1, 12))
                    ' keiM receives the month text, and whatever it returns is inserted verbatim
                    ' inside the brackets.
                    .Value = "(期首より" & keiM(cmbMonth.Text) & "ケ月)"
                End With
                .Cells(1, 1).Value = Date.Today

                With .Range(.Cells(3, 1), .Cells(3, 13))
                    .HorizontalAlignment = -4108       '中央揃え
                    ' Borders 8 and 9 are the top and bottom edges, which put thin lines above and
                    ' below row 3 across columns 1 to 13.
                    .Borders(8).LineStyle = 1          '細線
                    .Borders(9).LineStyle = 1          '細線
                End With

                '　実績、目標
                With .Range(.Cells(2, 4), .Cells(2, 6))
                    .MergeCells = True
                    .HorizontalAlignment = -4108       '中央揃え
                    .Value = "実績"
                End With
                With .Range(.Cells(2, 7), .Cells(2, 9))
                    .MergeCells = True
                    .HorizontalAlignment = -4108       '中央揃え
                    .Value = "目標"
                End With
                With .Range(.Cells(2, 10), .Cells(2, 11))
                    .MergeCells = True
                    .HorizontalAlignment = -4108       '中央揃え
                    .Value = "売上"
                End With
                With .Range(.Cells(2, 12), .Cells(2, 13))
                    .MergeCells = True
                    .HorizontalAlignment = -4108       '中央揃え
                    .Value = "粗利"
                End With
                '　コード、担当者
                .Range(.Cells(3, 1), .Cells(3, 11)).HorizontalAlignment = -4108       '中央揃え

                .Cells(3, 1).Value = "コード"
                .Cells(3, 2).Value = "担当者名"
                .Cells(3, 3).Value = ""

                '　実績
                .Cells(3, 4).Value = "売上金額"
                .Cells(3, 5).Value = "粗利"
                .Cells(3, 6).Value = "粗利率"

                '　目標
                .Cells(3, 7).Value = "売上金額"
                .Cells(3, 8).Value = "粗利"
                .Cells(3, 9).Value = "粗利率"

                '　売上
                .Cells(3, 10).Value = "差額"
                .Cells(3, 11).Value = "達成率"

                '　粗利
                .Cells(3, 12).Value = "差額"
                .Cells(3, 13).Value = "達成率"
            End With

            ' This line is reached only without an error, because Catch rethrows, so callers never
            ' receive False.
            tanHeader = True

        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
