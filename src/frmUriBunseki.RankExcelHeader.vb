' Option Strict Off is needed because wsName is untyped, so every Cells, Range and Borders call on
' it is late-bound.
Option Strict Off
Option Explicit On
Partial Public Class frmUriBunseki
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the three header rows of a ranking sheet into wsName and returns True once they are
    ''' all written.
    ''' </summary>
    Private Function jyuniHeader(ByVal wsName) As Boolean
        Try

            '************************************
            '見出し部分
            With wsName
                '結合
                '集計表
                With .Range(.Cells(1, 3), .Cells(1, 4))
                    .MergeCells = True
                    ' -4108 is Excel's xlCenter alignment constant, used for every centred range
                    ' here.
                    .HorizontalAlignment = -4108
                    ' The title follows the chosen ranking basis: sales when opUriage is checked,
                    ' otherwise gross profit.
                    If opUriage.Checked = True Then
                        .Value = "得意先売上順位表"
                    Else
                        .Value = "得意先粗利順位表"
                    End If
                End With

                With .Range(.Cells(1, 6), .Cells(1, 6))
                    .HorizontalAlignment = -4108
                    .Value = cmbNen.Text & "年" & cmbMonth.Text & "月度分"
                End With

                With .Range(.Cells(1, 8), .Cells(1, 8))
                    ' keiM gets the month text, and its result fills the months-since-period-start
                    ' label.
                    .Value = "(期首より" & keiM(cmbMonth.Text) & "ケ月)"
                End With

                .Cells(1, 1).Value = Today & "作成"

                .Range(.Cells(2, 1), .Cells(2, 2)).MergeCells = True
                ' Row 2 groups row 3: 期間 spans columns 3 to 5 and 構成比 spans the two ratio columns
                ' 6 and 7.
                .Cells(2, 3).Value = "期間"
                With .Range(.Cells(2, 3), .Cells(2, 5))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                End With
                .Cells(2, 6).Value = "構成比"
                With .Range(.Cells(2, 6), .Cells(2, 7))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                End With

                .Range(.Cells(3, 1), .Cells(3, 7)).HorizontalAlignment = -4108

                '線
                .Range(.Cells(3, 1), .Cells(3, 7)).Borders(8).LineStyle = 1
                .Cells(3, 1).Value = "順位"
                .Cells(3, 2).Value = "得意先名"
                .Cells(3, 3).Value = "売上金額"
                .Cells(3, 4).Value = "粗利"
                .Cells(3, 5).Value = "粗利率"
                .Cells(3, 6).Value = "売上"
                .Cells(3, 7).Value = "粗利"
                ' Edge 9 is the bottom border and edge 8 above it is the top, both with LineStyle
                ' 1 (continuous), so row 3 is ruled above and below.
                .Range(.Cells(3, 1), .Cells(3, 7)).Borders(9).LineStyle = 1

            End With
            '************************************

            jyuniHeader = True
        Catch ex As Exception
            ' A bare Throw passes the original exception and stack trace on to the caller.
            Throw
        End Try
    End Function

End Class
