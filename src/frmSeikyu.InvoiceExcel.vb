' Builds an invoice sheet in a new Excel workbook through late-bound COM automation, writing one
' block for each row of the passed list that seiPrint accepts. Each block has a customer line, a
' column header and the previous balance. Detail lines follow, fetched by FETCHCLS.fetchMei into
' FS50ArrayList. Then come payment, sales, tax and current-billing totals and a manual page break.
' The title row and column widths are written once, before the first accepted customer. Excel is
' left visible for the user, a still-hidden instance is quit on error, and the COM reference is
' released on every exit path.
Option Strict Off
Option Explicit On
Partial Public Class frmSeikyu
	Inherits System.Windows.Forms.Form

	'UPGRADE_NOTE: EXCELシート への印刷メソッドが変更されました。
	Private Function SeikyuExcel(ByRef FT10ArrayList As System.Collections.ArrayList) As Boolean

		' Starting as a plain Object keeps the IsComObject checks in Catch and Finally false when
		' failure happens before CreateObject runs.
		Dim objExcel As Object = New Object 'EXCEL全般
		'-----------↓↓↓充実化対応(Ver.1.03)
		Dim KensuVal As Long
		Dim j As Integer, Meisai As Long
		Dim shimeDate As fromToDate '締日関連
		Dim cnt As Single
		Dim SeiKin As Long
		Dim TotSei As Long
		Dim TotUri As Long
		Dim UriUriKin As Long
		Dim UriUriZei As Long
		Dim TaxNum As Long
		Dim blnExist As Boolean
		Dim Max As Long

		j = 0
		Meisai = 0
		KensuVal = 1
		shimeDate = New fromToDate
		cnt = 0
		SeiKin = 0
		TotSei = 0
		TotUri = 0
		UriUriKin = 0
		UriUriZei = 0
		TaxNum = 0
		blnExist = False
		Max = 0

		Try
			'書込対象の行／列のセットと出力対象日付のセット
			If Not fromToShime(selDate(), shimeDate) Then
				errProc("frmSeikyu-SeikyuExcel", "出力範囲セットに失敗しました。")
			ElseIf blnShimePrt(FT10ArrayList) Then

				' Max is only the progress total passed to barDisp: the checked-item count when
				' any are checked, otherwise every row. The loop below still runs over all rows in
				' FT10ArrayList either way.
				If seiView.CheckedItems.Count > 0 Then
					Max = seiView.CheckedItems.Count
				Else
					Max = FT10ArrayList.Count
				End If

				'EXCELｵｰﾌﾟﾝ
				objExcel = CreateObject("Excel.Application")
				'警告を非表示
				objExcel.Application.DisplayAlerts = False
				With objExcel
					.Workbooks.Add()
					With .Worksheets("Sheet1")
						.Select()
						'-----------↓↓↓充実化対応(Ver.1.03)
						For j = 0 To FT10ArrayList.Count - 1
							' Rows for which seiPrint returns False write nothing, but they still
							' update the progress bar below.
							If seiPrint(FT10ArrayList, j, True) Then
								'データ取得成功時
								If Not blnExist Then
									'項目名のセット
									.Cells(KensuVal, 2).Value = "≪　請求書　≫"
									'UPGRADE_WARNING: Range オブジェクトの既定プロパティ 値 を解決できませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
									With .Range(.Cells(KensuVal, 2), .Cells(KensuVal, 4))
										.MergeCells = True
										' -4108, -4131 and -4152 are Excel's centre, left and
										' right horizontal alignment constants.
										.HorizontalAlignment = -4108
									End With
									.Cells(KensuVal, 6).Value = cmbNen.Text & sMark & cmbMonth.Text & sMark & shimeChar(cmbDay.Text) & "締"
									'UPGRADE_WARNING: Range オブジェクトの既定プロパティ 値 を解決できませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
									With .Range(.Cells(KensuVal, 6), .Cells(KensuVal, 7))
										.MergeCells = True
										.HorizontalAlignment = -4108
									End With

									'---------COLUMN幅の設定---------
									.Columns("A").ColumnWidth = 9.5
									.Columns("B").ColumnWidth = 9.5
									.Columns("C").ColumnWidth = 6
									.Columns("D").ColumnWidth = 33
									.Columns("E").ColumnWidth = 8
									.Columns("F").ColumnWidth = 9
									.Columns("G").ColumnWidth = 10

									' KensuVal starts at 1, so the title occupies row 1 and the
									' first customer line lands on row 2.
									blnExist = True
								End If
								KensuVal = KensuVal + 1

								' Each block takes 3 rows plus one per detail line plus 4 total
								' rows; with 5 details, for example, the block spans 12 rows.
								.Cells(KensuVal, 1).Value = FT10ArrayList.Item(j).uriCode & " " & FT10ArrayList.Item(j).uriName & " 様" '"得意先"
								'UPGRADE_WARNING: Range オブジェクトの既定プロパティ 値 を解決できませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
								With .Range(.Cells(KensuVal, 1), .Cells(KensuVal, 4))
									.MergeCells = True
									.HorizontalAlignment = -4131
								End With

								KensuVal = KensuVal + 1
								With .Range(.Cells(KensuVal, 1), .Cells(KensuVal, 2))
									.HorizontalAlignment = -4152
								End With
								.Cells(KensuVal, 1).Value = "伝票日付"
								.Cells(KensuVal, 2).Value = "伝票No"
								.Cells(KensuVal, 3).Value = "区分"
								.Cells(KensuVal, 4).Value = "商品名"
								'UPGRADE_WARNING: Range オブジェクトの既定プロパティ 値 を解決できませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
								With .Range(.Cells(KensuVal, 5), .Cells(KensuVal, 7))
									.HorizontalAlignment = -4152
								End With
								.Cells(KensuVal, 5).Value = "数量"
								.Cells(KensuVal, 6).Value = "単価"
								.Cells(KensuVal, 7).Value = "金額"
								'UPGRADE_WARNING: Range オブジェクトの既定プロパティ 値 を解決できませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
								With .Range(.Cells(KensuVal, 1), .Cells(KensuVal, 7))
									.Borders(8).LineStyle = 1 ' 上罫線:実線
									.Borders(9).LineStyle = 1 ' 下罫線:実線
								End With

								KensuVal = KensuVal + 1
								With .Range(.Cells(KensuVal, 6), .Cells(KensuVal, 6))
									.HorizontalAlignment = -4152
									.Value = "前回請求"
								End With
								.Cells(KensuVal, 7).Value = Format(FT10ArrayList.Item(j).urizZan, "#,##0")

								'ほんたいしょり
								If FETCHCLS.fetchMei(seiMeiSQL(shimeDate, True, FT10ArrayList.Item(j).uriCode), FS50ArrayList) Then
									' The wait cursor is set only when details were fetched, and
									' it is reset to the default after the loop. uriMeiGkAdd
									' receives the current row index before any detail row is
									' written.
									Cursor.Current = Cursors.WaitCursor
									uriMeiGkAdd(FT10ArrayList, FS50ArrayList, j)
									For Meisai = 0 To FS50ArrayList.Count - 1
										KensuVal = KensuVal + 1
										' The last element of FS50ArrayList is treated as the
										' total or next-page line. It is written only when
										' FS50200R is non-zero, joins FS50120R and FS50140R in
										' column D, and is not added to TotSei.
										If FS50ArrayList.Count - 1 = Meisai Then
											'合計行／次ページ行
											If FS50ArrayList.Item(Meisai).FS50200R <> 0 Then
												.Cells(KensuVal, 4).Value = FS50ArrayList.Item(Meisai).FS50120R & FS50ArrayList.Item(Meisai).FS50140R
												SeiKin = FS50ArrayList.Item(Meisai).FS50200R * cmpMark(FS50ArrayList.Item(Meisai).FS50010R, FS50ArrayList.Item(Meisai).FS50020R)
												.Cells(KensuVal, 7).Value = Format(SeiKin, "###,###,##0")
											End If
										Else
											.Cells(KensuVal, 1).Value = FS50ArrayList.Item(Meisai).FS50030R
											.Cells(KensuVal, 2).Value = FS50ArrayList.Item(Meisai).FS50050R
											' Kind "1" lines show quantity, unit price and amount,
											' each scaled by cmpMark of FS50010R/FS50020R, and add
											' to TotSei. Other kinds show the hName label and
											' FS50230R text with the raw amount, and add to
											' TotUri.
											If FS50ArrayList.Item(Meisai).FS50010R = "1" Then
												.Cells(KensuVal, 3).Value = kName(FS50ArrayList.Item(Meisai).FS50010R, FS50ArrayList.Item(Meisai).FS50020R)
												.Cells(KensuVal, 4).Value = FS50ArrayList.Item(Meisai).FS50140R '----------充実化対応(Ver.1.01 追加)
												cnt = FS50ArrayList.Item(Meisai).FS50180R * cmpMark(FS50ArrayList.Item(Meisai).FS50010R, FS50ArrayList.Item(Meisai).FS50020R)
												.Cells(KensuVal, 5).Value = Format(cnt, editSu(0))
												.Cells(KensuVal, 6).Value = Format(FS50ArrayList.Item(Meisai).FS50190R, "#######.##")
												'UPGRADE_WARNING: オブジェクト FS50ArrayList().FS50200R の既定プロパティを解決できませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
												SeiKin = FS50ArrayList.Item(Meisai).FS50200R * cmpMark(FS50ArrayList.Item(Meisai).FS50010R, FS50ArrayList.Item(Meisai).FS50020R)
												.Cells(KensuVal, 7).Value = Format(SeiKin, "###,###,##0")
												TotSei = TotSei + (FS50ArrayList.Item(Meisai).FS50200R * cmpMark(FS50ArrayList.Item(Meisai).FS50010R, FS50ArrayList.Item(Meisai).FS50020R))
											Else
												.Cells(KensuVal, 3).Value = hName(FS50ArrayList.Item(Meisai).FS50020R)
												.Cells(KensuVal, 4).Value = FS50ArrayList.Item(Meisai).FS50230R
												.Cells(KensuVal, 7).Value = Format(FS50ArrayList.Item(Meisai).FS50200R, "###,##0")
												TotUri = TotUri + FS50ArrayList.Item(Meisai).FS50200R
											End If
										End If
									Next Meisai
								End If

								' The totals rows come from the FT10 row's own fields, not from
								' the detail amounts summed above.
								KensuVal = KensuVal + 1
								With .Range(.Cells(KensuVal, 6), .Cells(KensuVal, 6))
									.HorizontalAlignment = -4152
									.Value = "入金合計"
								End With
								.Cells(KensuVal, 7).Value = Format(FT10ArrayList.Item(j).uriNyu, "#,##0")

								KensuVal = KensuVal + 1
								With .Range(.Cells(KensuVal, 6), .Cells(KensuVal, 6))
									.HorizontalAlignment = -4152
									.Value = "売上合計"
								End With
								.Cells(KensuVal, 7).Value = Format(FT10ArrayList.Item(j).uriUri, "#,##0")

								KensuVal = KensuVal + 1
								With .Range(.Cells(KensuVal, 6), .Cells(KensuVal, 6))
									.HorizontalAlignment = -4152
									.Value = "消費税"
								End With
								.Cells(KensuVal, 7).Value = Format(FT10ArrayList.Item(j).uriZei, "#,##0")

								' Current billing equals previous balance minus payments plus
								' sales plus tax; for example 10,000 − 8,000 + 5,000 + 500 =
								' 7,500.
								SeiKin = FT10ArrayList.Item(j).urizZan - FT10ArrayList.Item(j).uriNyu + FT10ArrayList.Item(j).uriUri + FT10ArrayList.Item(j).uriZei
								KensuVal = KensuVal + 1
								With .Range(.Cells(KensuVal, 6), .Cells(KensuVal, 6))
									.HorizontalAlignment = -4152
									.Value = "今回請求"
								End With
								.Cells(KensuVal, 7).Value = Format(SeiKin, "#,##0")

								' printSetup runs once for every accepted customer with "$1:$1". A
								' failure is only reported through errProc, and the loop
								' continues.
								If Not printSetup(objExcel.Worksheets("Sheet1"), "$1:$1", 0, 0) Then
									errProc("frmSeikyu-SeikyuExcel", "印刷後ﾍﾟｰｼﾞ設定に失敗しました。")
								End If
								.UsedRange.Font.Size = 10
								' -4135 is Excel's manual page-break constant, so the next
								' customer's block starts on a new printed page.
								.Rows(KensuVal + 1).PageBreak = -4135
							End If
							' Progress is reported for every index, including rows seiPrint
							' rejected. The call after the loop passes zero counts with the title
							' in the last argument.
							barDisp("請求書", j, Max, Nothing)
						Next j
						'-----------↑↑↑充実化対応(Ver.1.03)
						barDisp(Nothing, 0, 0, "請求書")
					End With
					'UPGRADE_NOTE: オブジェクト Range をクリーンアップできませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"' をクリックしてください。
					Cursor.Current = System.Windows.Forms.Cursors.Default

					' The workbook is shown before DisplayAlerts is restored. From this point a
					' later failure no longer quits Excel in the Catch block.
					.Visible = True
				End With

				objExcel.Application.DisplayAlerts = True
			End If

			Return True

		Catch ex As Exception
			'エラー処理
			If System.Runtime.InteropServices.Marshal.IsComObject(objExcel) AndAlso Not objExcel.Visible Then
				objExcel.Quit()
			End If
			Throw
		Finally
			' Releasing the COM object and then running Collect, WaitForPendingFinalizers and
			' Collect lets leftover runtime-callable wrappers be finalized, so the Excel process
			' is not kept alive by this method's references.
			If System.Runtime.InteropServices.Marshal.IsComObject(objExcel) Then
				System.Runtime.InteropServices.Marshal.ReleaseComObject(objExcel)
			End If
			objExcel = Nothing
			GC.Collect()
			GC.WaitForPendingFinalizers()
			GC.Collect()
		End Try

	End Function
End Class
