' Writes one supplier-ledger sheet header through late binding on the Object sheet, which Option
' Strict Off permits. Rows 1–2 take the title, the year and month from the form's combo boxes,
' today's date, and one account's code and name. Row 3 holds fifteen bordered column headings, and
' row 4 holds the carry-forward balance.
Option Strict Off
Option Explicit On
Partial Public Class frmshMoto
	Inherits System.Windows.Forms.Form

#Region "変数宣言"

#End Region

#Region "シート共通ヘッダー設定"
	''' <summary>
	''' FS10ArrayList(i) must exist and expose kaiCode and kaiName; kaiCode is padded to 13
	''' characters inside the parentheses.
	''' </summary>
	Private Function shMeiHeader(ByVal wsName As Object, ByRef FS10ArrayList As System.Collections.ArrayList, ByVal i As Integer, ByVal lngKuri As Long) As Boolean

		'   正常終了の場合、Trueを戻します

		Try

			With wsName

				'タイトル
				With .Range(.Cells(1, 6), .Cells(1, 6))
					' -4108 is Excel's xlCenter alignment constant.
					.HorizontalAlignment = -4108
					.Value = "仕入先元帳"
				End With

				'年月度
				With .Range(.Cells(1, 9), .Cells(1, 9))
					.HorizontalAlignment = -4108
					.Value = Me.cmbNen.Text & "年" & Me.cmbMonth.Text & "月度"
				End With

				With .Range(.Cells(1, 13), .Cells(1, 13))
					.HorizontalAlignment = -4108

					Dim strKeiM As String
					strKeiM = keiM(Me.cmbMonth.Text) '計月算出

					.Value = "(期首より" & strKeiM & "ケ月)"
				End With

				'//先頭行
				.Cells(1, 1).Value = System.DateTime.Today & "作成"

				'文字列化する
				.Cells(2, 1).NumberFormat = "@"

				'科目コード・科目名
				.Cells(2, 1).Value = "(" & FS10ArrayList(i).kaiCode.PadRight(13) & ")" & FS10ArrayList(i).kaiName

				'//見出し行
				With .Range(.Cells(3, 1), .Cells(3, 14))
					.HorizontalAlignment = -4108
				End With

				With .Range(.Cells(3, 1), .Cells(3, 15))
					' Borders 8 and 9 are the top and bottom edges, and LineStyle 1 is continuous;
					' they span 15 columns, but centering covers 14.
					.Borders(8).LineStyle = 1
					.Borders(9).LineStyle = 1
				End With

				'A3
				.Cells(3, 1).Value = "伝票日付"
				'B3
				.Cells(3, 2).Value = "伝票No"
				'C3
				.Cells(3, 3).Value = "行"
				'D3
				.Cells(3, 4).Value = "取引"
				'E3
				.Cells(3, 5).Value = "商品コード"
				'F3
				.Cells(3, 6).Value = "商品名"
				'G3
				.Cells(3, 7).Value = "規格"
				'H3
				.Cells(3, 8).Value = "数量"
				'I3
				.Cells(3, 9).Value = "単位"
				'J3
				.Cells(3, 10).Value = "単価"
				'k3
				.Cells(3, 11).Value = "金額"
				'L3
				.Cells(3, 12).Value = "税"
				'M3
				.Cells(3, 13).Value = "支払額"
				'N3
				.Cells(3, 14).Value = "差引金額"
				'O3
				.Cells(3, 15).Value = "備考"

				.Cells(4, 6).Value = "【繰越残高】"
				' Formats with thousands separators, for example 1234567 becomes "1,234,567" and 0
				' becomes "0".
				.Cells(4, 14).Value = Format(lngKuri, "###,##0")


			End With

			Return True

		Catch ex As Exception

			' Rethrowing keeps the stack trace, so the function never returns False.
			Throw

		End Try

	End Function
#End Region

End Class
