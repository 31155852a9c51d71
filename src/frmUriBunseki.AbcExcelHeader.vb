' Writes the three header rows of a product ranking report into an Excel worksheet passed as a
' late-bound Object, which is why Option Strict is off. The opUriage option picks the title and
' decides which measure goes in columns 7 and 10. The year and month combo boxes supply the period
' label.
Option Strict Off
Option Explicit On

Partial Public Class frmUriBunseki
	Inherits System.Windows.Forms.Form
	Private Function abcHeader(ByVal wsName As Object) As Boolean

        Try
            
            wsName.Range(wsName.Cells(1, 4), wsName.Cells(1, 5)).MergeCells = True
            ' -4108 is Excel's xlCenter constant, used for every centered range in this method.
            wsName.Range(wsName.Cells(1, 4), wsName.Cells(1, 5)).HorizontalAlignment = -4108

            If opUriage.Checked = True Then
                wsName.Range(wsName.Cells(1, 4), wsName.Cells(1, 5)).Value = "商品売上分析表"
            Else
                wsName.Range(wsName.Cells(1, 4), wsName.Cells(1, 5)).Value = "商品粗利分析表"

            End If


            wsName.Range(wsName.Cells(1, 8), wsName.Cells(1, 8)).HorizontalAlignment = -4108
            wsName.Range(wsName.Cells(1, 8), wsName.Cells(1, 8)).Value = cmbNen.Text & "年" & cmbMonth.Text & "月度分"

            wsName.Range(wsName.Cells(1, 11), wsName.Cells(1, 11)).Value = "(期首より" & keiM(cmbMonth.Text) & "ケ月)"

            ' Concatenating Date.Today with text formats the date in the current culture's short
            ' date pattern.
            wsName.Cells(1, 1).Value = Date.Today & "作成"

            wsName.Range(wsName.Cells(2, 1), wsName.Cells(2, 2)).MergeCells = True
            wsName.Cells(2, 3).Value = "期間"
            wsName.Range(wsName.Cells(2, 3), wsName.Cells(2, 6)).MergeCells = True
            wsName.Range(wsName.Cells(2, 3), wsName.Cells(2, 6)).HorizontalAlignment = -4108

            wsName.Cells(2, 7).Value = "構成比"

            wsName.Range(wsName.Cells(2, 7), wsName.Cells(2, 10)).MergeCells = True
            wsName.Range(wsName.Cells(2, 7), wsName.Cells(2, 10)).HorizontalAlignment = -4108


            wsName.Range(wsName.Cells(3, 1), wsName.Cells(3, 10)).HorizontalAlignment = -4108
            ' Borders(8) is the top edge and Borders(9) the bottom edge, and LineStyle 1 is a
            ' continuous line, so row 3 gets a line above and below across columns 1 to 10.
            wsName.Range(wsName.Cells(3, 1), wsName.Cells(3, 10)).Borders(8).LineStyle = 1
            wsName.Cells(3, 1).Value = "順位"
            wsName.Cells(3, 2).Value = "商品名"
            wsName.Cells(3, 3).Value = "数量"
            wsName.Cells(3, 4).Value = "売上金額"
            wsName.Cells(3, 5).Value = "粗利"
            wsName.Cells(3, 6).Value = "粗利率"

            ' Columns 7 and 10 are filled in opposite orders, so the ranked measure sits beside
            ' the cumulative column and the other measure goes last.
            If opUriage.Checked = True Then
                wsName.Cells(3, 7).Value = "売上"
            Else
                wsName.Cells(3, 7).Value = "粗利"

            End If


            wsName.Cells(3, 8).Value = "累計"
            wsName.Cells(3, 9).Value = "ランク"

            If opUriage.Checked = True Then
                wsName.Cells(3, 10).Value = "粗利"
            Else
                wsName.Cells(3, 10).Value = "売上"

            End If
            wsName.Range(wsName.Cells(3, 1), wsName.Cells(3, 10)).Borders(9).LineStyle = 1


            wsName = Nothing

            Return True
        Catch ex As Exception
            ' Any error is rethrown unchanged, so the function either returns True or throws and
            ' never returns False.
            Throw
		End Try
        
	End Function
End Class
