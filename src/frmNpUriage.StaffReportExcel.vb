' Builds a per-staff daily sales report in a new Excel workbook, using late-bound COM automation,
' which Option Strict Off permits. NpTanExcel reads the staff code list through FETCHCLS.fetchFS41
' so codes can be mapped to names, and lets tanFormat prepare Sheet1. It then writes a title, a
' header row, two rows for each qualifying npView entry and a grand-total block. All ratios are
' worked out here and written as formatted text, the sheet goes to printSetup, and Excel is made
' visible before the COM reference is released.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices.Marshal

Partial Public Class frmNpUriage
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Returns True once the workbook has been shown; any exception is rethrown to the caller after
    ''' the Finally block has released Excel.
    ''' </summary>
    Private Function NpTanExcel(ByRef npView As ArrayList) As Boolean
		Dim obj As New Object
		Dim i As Integer = 0
		Dim strFilter As String = Nothing
		Dim fs41Data As New ArrayList
		Dim fs41Col As New ArrayList
		Dim cnt As Long = 0
		Dim Ynet(1) As Long
		Dim YGaku(1) As Long
		Dim tGaku(1) As Long
		Dim tRara As Single = 0
		Dim tRgaku As Single = 0
		Dim tRnetAra As Single = 0
		Dim tRnet As Long = 0
		Dim cAra As Long = 0
		Dim tRitsu As Single = 0
		Dim tRratm As Single = 0
		Dim r As Integer = 0

		Try
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

			'----- 担当者コード名称取得
			strFilter = "select * from FS41 order by FS41010"

			' fs41Col is filled in the same order as fs41Data, so an index found in fs41Col also
			' points to the matching record in fs41Data. If the fetch fails, fs41Col stays empty
			' and every name cell is left blank.
			If FETCHCLS.fetchFS41(strFilter, fs41Data) = True Then
				For i = 0 To fs41Data.Count - 1
					fs41Col.Add(fs41Data(i).FS41010R) '担当者コード
				Next
			End If

			'Excelオブジェクト
			obj = VB.CreateObject("Excel.Application")
			With obj
				'ブック追加
				.Workbooks.Add()
				'シート選択
				With .Worksheets("Sheet1")
					.Select()
					' When tanFormat returns False, errProc is called and no title, data or totals
					' are written to the sheet.
					If tanFormat(obj.Worksheets("Sheet1")) = False Then
						errProc("frmNpUriage-NpTanExcel", "ｼｰﾄ定義に失敗しました。")
					Else
						'タイトル表示
						.Cells(1, 1).Value = cmbNen.Text & "年" & _
											  cmbMonth.Text & "月" & _
											  cmbDay.Text & "日～" & _
											  cmbtoDay.Text & "日迄"
						.Cells(2, 1).Value = Date.Today & "作成"
						With .Range(.Cells(1, 3), .Cells(1, 5))
							.MergeCells = True
							.HorizontalAlignment = -4108 'xlCenter
						End With
						.Cells(1, 3).Value = "担当者別売上日報"
						.Cells(3, 1).Value = "コード"
						.Cells(3, 2).Value = "担当者名"
						.Cells(3, 4).Value = "売上"
						.Cells(3, 5).Value = "粗利"
						.Cells(3, 6).Value = "粗利率"
						.Cells(3, 8).Value = "売上"
						.Cells(3, 9).Value = "粗利"
						.Cells(3, 10).Value = "目標粗利率"
						.Cells(3, 11).Value = "売上達成率"
						.Cells(3, 12).Value = "粗利達成率"
						.Range(.Cells(3, 1), .Cells(3, 12)).HorizontalAlignment = -4108 'xlCenter
						With .Range(.Cells(3, 1), .Cells(3, 12))
							.HorizontalAlignment = -4108 'xlCenter
							.Borders(8).LineStyle = 1 'xlEdgeTop, xlContinuous
							.Borders(9).LineStyle = 1 'xlEdgeBottom, xlContinuous
						End With

						' Each entry takes row r for daily and target figures and row r+1 for
						' monthly and difference figures. The next row is left blank, so entries
						' start at rows 4, 7, 10 and so on.
						r = 4
						For i = 0 To npView.Count - 1
							' Entries with no code, or with both monthly sales and monthly gross
							' profit at zero, are skipped and left out of the totals.
							If npView(i).viewCode <> Nothing AndAlso _
							   (npView(i).viewmKin <> 0 Or npView(i).viewmAra <> 0) Then
								'----- 担当者コード
								.Cells(r, 1).NumberFormat = "@" '文字設定
								'----- 担当者コード
								.Cells(r, 1).Value = npView(i).viewCode

								'----- 担当者名称
								cnt = fs41Col.IndexOf(npView(i).viewCode)
								' IndexOf returns -1 for an unknown code, which leaves the name
								' cell empty.
								If cnt <> -1 Then
									.Cells(r, 2).Value = fs41Data(cnt).FS41030R
								End If
								'---------------------日報------------------------------
								'----- 【日報】
								.Cells(r, 3).Value = "【日報】"
								'----- 売上
								.Cells(r, 4).Value = Format(npView(i).viewdKin, "###,##0")

								'----- 粗利額
								.Cells(r, 5).Value = Format(npView(i).viewdAra, "###,##0")
								' The gross margin is profit / sales * 100. For example, 250 /
								' 1000 * 100 = 25, which is written as "25.00%". A zero on either
								' side gives 0 instead of a division.
								If npView(i).viewdKin <> 0 And npView(i).viewdAra <> 0 Then
									tRara = npView(i).viewdAra / npView(i).viewdKin * 100
								Else
									tRara = 0
								End If
								'----- 粗利率
								.Cells(r, 6).Value = Format(tRara, "###0.00") & "%"
								'----- 【目標】
								.Cells(r, 7).Value = "【目標】"
								'----- 売上
								.Cells(r, 8).Value = Format(npView(i).viewmkKin, "###,##0")

								'----- 粗利額
								.Cells(r, 9).Value = Format(npView(i).viewmkAra, "###,##0")
								' The target margin uses the same formula on the target sales and
								' target profit.
								If npView(i).viewmkKin <> 0 And npView(i).viewmkAra <> 0 Then
									tRnetAra = npView(i).viewmkAra / npView(i).viewmkKin * 100
								Else
									tRnetAra = 0
								End If
								'----- 粗利率
								.Cells(r, 10).Value = Format(tRnetAra, "###0.00") & "%"
								'------------------月報--------------------------
								'----- 【月報】
								.Cells(r + 1, 3).Value = "【月報】"
								'----- 売上
								.Cells(r + 1, 4).Value = Format(npView(i).viewmKin, "###,##0")
								'----- 粗利額
								.Cells(r + 1, 5).Value = Format(npView(i).viewmAra, "###,##0")
								If npView(i).viewmKin <> 0 And npView(i).viewmAra <> 0 Then
									tRgaku = npView(i).viewmAra / npView(i).viewmKin * 100
								Else
									tRgaku = 0
								End If
								'----- 粗利率
								.Cells(r + 1, 6).Value = Format(tRgaku, "###0.00") & "%"
								'----- 【差額】
								.Cells(r + 1, 7).Value = "【差額】"
								'----- 売上
								tRnet = npView(i).viewmKin - npView(i).viewmkKin

								'----- 粗利額
								cAra = npView(i).viewmAra - npView(i).viewmkAra
								' The difference row shows actual monthly sales and profit minus
								' their targets. For example, 1200 - 1000 = 200, and a shortfall
								' shows as a negative number.
								.Cells(r + 1, 8).Value = Format(tRnet, "###,##0")
								.Cells(r + 1, 9).Value = Format(cAra, "###,##0")
								' Achievement is actual / target * 100. For example, 1200 / 1000 *
								' 100 gives "120.00%". A missing target or a missing actual value
								' gives 0%.
								If npView(i).viewmkKin <> 0 And npView(i).viewmKin <> 0 Then
									tRitsu = npView(i).viewmKin / npView(i).viewmkKin * 100
								Else
									tRitsu = 0
								End If
								If npView(i).viewmkAra <> 0 And npView(i).viewmAra <> 0 Then
									tRratm = npView(i).viewmAra / npView(i).viewmkAra * 100
								Else
									tRratm = 0
								End If
								'----- 売上達成率
								.Cells(r + 1, 11).Value = Format(tRitsu, "###0.00") & "%"
								'----- 粗利達成率
								.Cells(r + 1, 12).Value = Format(tRratm, "###0.00") & "%"
								' Moves past both rows of this entry and the blank spacer row.
								r = r + 3
								'----- 現在・目標の合計
								Ynet(0) = Ynet(0) + npView(i).viewdKin
								Ynet(1) = Ynet(1) + npView(i).viewdAra
								YGaku(0) = YGaku(0) + npView(i).viewmKin
								YGaku(1) = YGaku(1) + npView(i).viewmAra
								tGaku(0) = tGaku(0) + npView(i).viewmkKin
								tGaku(1) = tGaku(1) + npView(i).viewmkAra
							End If
							' The progress bar is advanced for every entry, including skipped
							' ones, so it reaches npView.Count - 1 at the end.
							barDisp("担当者別売上日報", i, npView.Count - 1, Nothing)
						Next i
						'--------------- 合計
						.Range(.Cells(r, 2), .Cells(r, 2)).HorizontalAlignment = -4108 'xlCenter
						' The totals start on the row after the last spacer and use the same
						' two-row layout as the entries, with a line above them.
						.Range(.Cells(r, 1), .Cells(r, 12)).Borders(8).LineStyle = 1 'xlEdgeTop, xlContinuous
						.Cells(r, 2).Value = "【合計】"
						.Cells(r, 3).Value = "【日報】"
						.Cells(r, 4).Value = Format(Ynet(0), "###,##0")
						.Cells(r, 5).Value = Format(Ynet(1), "###,##0")
						' Total ratios are recomputed from the summed amounts and are not averages
						' of the per-staff percentages. For example, 100/1000 and 300/1000 give
						' 400/2000, which is 20.00%.
						If Ynet(0) <> 0 And Ynet(1) <> 0 Then
							tRara = Ynet(1) / Ynet(0) * 100
						Else
							tRara = 0
						End If
						.Cells(r, 6).Value = Format(tRara, "###0.00") & "%"
						.Cells(r, 7).Value = "【目標】"
						.Cells(r, 8).Value = Format(tGaku(0), "###,##0")
						.Cells(r, 9).Value = Format(tGaku(1), "###,##0")
						If tGaku(0) <> 0 And tGaku(1) <> 0 Then
							tRnetAra = tGaku(1) / tGaku(0) * 100
						Else
							tRnetAra = 0
						End If
						.Cells(r, 10).Value = Format(tRnetAra, "###0.00") & "%"
						'----- 現在・目標の合計
						.Cells(r + 1, 3).Value = "【月報】"
						.Cells(r + 1, 4).Value = Format(YGaku(0), "###,##0")
						.Cells(r + 1, 5).Value = Format(YGaku(1), "###,##0")
						If YGaku(0) <> 0 And YGaku(1) <> 0 Then
							tRgaku = YGaku(1) / YGaku(0) * 100
						Else
							tRgaku = 0
						End If
						.Cells(r + 1, 6).Value = Format(tRgaku, "###0.00") & "%"
						.Cells(r + 1, 7).Value = "【差額】"
						' The total difference compares the summed monthly actual values with the
						' summed targets.
						tRnet = YGaku(0) - tGaku(0)
						cAra = YGaku(1) - tGaku(1)
						.Cells(r + 1, 8).Value = Format(tRnet, "###,##0")
						.Cells(r + 1, 9).Value = Format(cAra, "###,##0")
						If tGaku(0) <> 0 And YGaku(0) <> 0 Then
							tRitsu = YGaku(0) / tGaku(0) * 100
						Else
							tRitsu = 0
						End If
						If tGaku(1) <> 0 And YGaku(1) <> 0 Then
							tRratm = YGaku(1) / tGaku(1) * 100
						Else
							tRratm = 0
						End If
						.Cells(r + 1, 11).Value = Format(tRitsu, "###0.00") & "%"
						.Cells(r + 1, 12).Value = Format(tRratm, "###0.00") & "%"
						.Range(.Cells(r + 1, 1), .Cells(r + 1, 12)).Borders(9).LineStyle = 1 'xlEdgeBottom, xlContinuous

						'----- ページ設定
						If printSetup(obj.Worksheets("Sheet1"), "$1:$3", 0, 0) = False Then
							' A page-setup failure is reported, but the sheet is still shown.
							errProc("frmNpUriage", "ﾍﾟｰｼﾞ設定に失敗しました。")
						End If
						'----- 拡大率
						.UsedRange.Font.Size = 10
						' Selects the first data cell so the view opens at the top of the listing.
						.Cells(4, 1).Select()
						barDisp(Nothing, 0, 0, "担当者別売上日報")
					End If
				End With
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				' Excel is left open for the user. Only this process's reference to it is released
				' in the Finally block.
				.Visible = True
			End With

			NpTanExcel = True
        Catch ex As Exception
            Throw
        Finally
            ' Releases the COM object and forces a collection so the Excel process is not kept
            ' alive by this method's reference.
            If IsComObject(obj) Then ReleaseComObject(obj)
            obj = Nothing
            GC.Collect()
        End Try
    End Function
End Class
