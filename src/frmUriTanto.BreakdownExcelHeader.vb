' Writes the three heading rows of a per-staff breakdown sheet into the worksheet object passed
' in, using late-bound Range and Cells calls. The form's tab selection picks customer or product
' wording, and the list entry at index i supplies the staff code and name.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO

Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------
    ' *** 担当者別 EXCELヘッダー作成
    '----------------------------------------------------------------------
    Private Function tanExcelHeader(ByVal wsName As Object, ByRef FS41ArrayList As ArrayList, ByVal i As Integer) As Boolean
        ' Any exception is rethrown, so the function either returns True or throws and never
        ' returns False.
        Try
            With wsName
                .Range(.Cells(1, 3), .Cells(1, 5)).MergeCells = True
                ' -4108 is Excel's centre-alignment constant, used again on the later ranges.
                .Range(.Cells(1, 3), .Cells(1, 5)).HorizontalAlignment = -4108
                If tanPage.SelectedIndex = 1 Then '得意先の場合
                    .Range(.Cells(1, 3), .Cells(1, 5)).Value = "担当者別得意先内訳表"
                Else
                    '商品の場合
                    .Range(.Cells(1, 3), .Cells(1, 5)).Value = "担当者別商品内訳表"
                End If

                .Range(.Cells(1, 7), .Cells(1, 7)).HorizontalAlignment = -4108
                .Range(.Cells(1, 7), .Cells(1, 7)).Value = cmbNen.Text & "年" & cmbMonth.Text & "月度分"

                .Range(.Cells(1, 9), .Cells(1, 9)).Value = "(期首より" & keiM(cmbMonth.Text) & "ケ月)"
                .Cells(1, 1).Value = Date.Today
                ' PadRight(3) pads short codes, so code "7" gives "(7  )" before the name; longer
                ' codes stay as they are. An out-of-range i throws here.
                .Range(.Cells(2, 1), .Cells(2, 1)).Value = "(" & FS41ArrayList(i).tancode.PadRight(3) & ")" & FS41ArrayList(i).tanname
                .Cells(2, 3).Value = "月間"
                ' Row 2 groups the columns as C–E monthly, F–H period and I–J composition ratio,
                ' matching the row 3 captions.
                .Range(.Cells(2, 3), .Cells(2, 5)).MergeCells = True
                .Range(.Cells(2, 3), .Cells(2, 5)).HorizontalAlignment = -4108
                .Cells(2, 6).Value = "期間"
                .Range(.Cells(2, 6), .Cells(2, 8)).MergeCells = True
                .Range(.Cells(2, 6), .Cells(2, 8)).HorizontalAlignment = -4108
                .Cells(2, 9).Value = "構成比"
                .Range(.Cells(2, 9), .Cells(2, 10)).MergeCells = True
                .Range(.Cells(2, 9), .Cells(2, 10)).HorizontalAlignment = -4108

                '罫線を追加する
                .Range(.Cells(3, 1), .Cells(3, 10)).HorizontalAlignment = -4108
                ' Borders 8 and 9 are the top and bottom edges, and LineStyle 1 is a continuous
                ' line, so row 3 is ruled above and below.
                .Range(.Cells(3, 1), .Cells(3, 10)).Borders(8).LineStyle = 1
                .Range(.Cells(3, 1), .Cells(3, 10)).Borders(9).LineStyle = 1

                .Cells(3, 1).Value = "コード"
                If tanPage.SelectedIndex = 1 Then '得意先の場合
                    .Cells(3, 2).Value = "得意先名"
                Else
                    '商品の場合
                    .Cells(3, 2).Value = "商品名"
                End If
                .Cells(3, 3).Value = "売上"
                .Cells(3, 4).Value = "粗利"
                .Cells(3, 5).Value = "粗利率"
                .Cells(3, 6).Value = "売上"
                .Cells(3, 7).Value = "粗利"
                .Cells(3, 8).Value = "粗利率"
                .Cells(3, 9).Value = "売上"
                .Cells(3, 10).Value = "粗利"

            End With
            tanExcelHeader = True
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
