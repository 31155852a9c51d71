' Writes the three header rows of the product summary sheet into an Excel worksheet passed
' late-bound as Object, which Option Strict Off permits. Row 1 holds title, period and creation
' date, row 2 the group labels, row 3 the column captions.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmUriSyohin
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Returns True once all cells are written; Catch only rethrows, so it never returns False.
	''' </summary>
	Private Function syHeader(ByVal wsName As Object) As Boolean
		Try
			'芯作成
			wsName.Range(wsName.Cells(1, 3), wsName.Cells(1, 5)).MergeCells = True
			' -4108 is Excel's center alignment constant, reused for every centered range.
			wsName.Range(wsName.Cells(1, 3), wsName.Cells(1, 5)).HorizontalAlignment = -4108
			wsName.Range(wsName.Cells(1, 3), wsName.Cells(1, 5)).Value = "商品管理表"

			wsName.Range(wsName.Cells(1, 9), wsName.Cells(1, 9)).HorizontalAlignment = -4108
			wsName.Range(wsName.Cells(1, 9), wsName.Cells(1, 9)).Value = cmbNen.Text & "年" & cmbMonth.Text & "月度分"

			wsName.Range(wsName.Cells(1, 13), wsName.Cells(1, 13)).HorizontalAlignment = -4108
			' The month count is whatever keiM returns for the selected month text.
			wsName.Range(wsName.Cells(1, 13), wsName.Cells(1, 13)).Value = "(期首より" & keiM(cmbMonth.Text) & "ケ月)"

			' Groups span C–F, G–J and K–L, matching the four, four and two captions in row 3.
			wsName.Range(wsName.Cells(2, 3), wsName.Cells(2, 6)).MergeCells = True
			wsName.Range(wsName.Cells(2, 3), wsName.Cells(2, 6)).HorizontalAlignment = -4108
			wsName.Range(wsName.Cells(2, 3), wsName.Cells(2, 6)).Value = "月間"
			wsName.Range(wsName.Cells(2, 7), wsName.Cells(2, 10)).MergeCells = True
			wsName.Range(wsName.Cells(2, 7), wsName.Cells(2, 10)).HorizontalAlignment = -4108
			wsName.Range(wsName.Cells(2, 7), wsName.Cells(2, 10)).Value = "累計"
			wsName.Range(wsName.Cells(2, 11), wsName.Cells(2, 12)).MergeCells = True
			wsName.Range(wsName.Cells(2, 11), wsName.Cells(2, 12)).HorizontalAlignment = -4108
			wsName.Range(wsName.Cells(2, 11), wsName.Cells(2, 12)).Value = "構成比"
			wsName.Cells(1, 1).Value = DateTime.Today & "作成"

			wsName.Range(wsName.Cells(3, 1), wsName.Cells(3, 13)).HorizontalAlignment = -4108
			' Borders 8 and 9 are top and bottom edges; LineStyle 1 draws continuous lines.
			wsName.Range(wsName.Cells(3, 1), wsName.Cells(3, 13)).Borders(8).LineStyle = 1
			wsName.Range(wsName.Cells(3, 1), wsName.Cells(3, 13)).Borders(9).LineStyle = 1
			wsName.Cells(3, 1).Value = "コード"
			wsName.Cells(3, 2).Value = "商品名"
			wsName.Cells(3, 3).Value = "数量"
			wsName.Cells(3, 4).Value = "売上金額"
			wsName.Cells(3, 5).Value = "粗利"
			wsName.Cells(3, 6).Value = "粗利率"
			wsName.Cells(3, 7).Value = "数量"
			wsName.Cells(3, 8).Value = "売上金額"
			wsName.Cells(3, 9).Value = "粗利"
			wsName.Cells(3, 10).Value = "粗利率"
			wsName.Cells(3, 11).Value = "売上"
			wsName.Cells(3, 12).Value = "粗利"
			wsName.Cells(3, 13).Value = "平均単価"
			Return True
		Catch ex As Exception
			Throw
		End Try

	End Function
End Class
