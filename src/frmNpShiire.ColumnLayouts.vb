' Partial form code that sets column widths on Excel worksheets, sets up the four ListView
' controls, builds date strings from the year, month and day combo boxes, and handles the
' PrintPage event. The worksheet helpers take the sheet as Object and make late-bound calls, so
' any object with Columns(letter).ColumnWidth at run time will do. viewInt must run before rows
' are put into shiView, harView, NpShiView or NpSyShiView. While printing, the selected tab of
' NpPage decides which print routine runs, and that routine's result decides whether another page
' follows.
Imports FBR.FbrReport

Partial Public Class frmNpShiire
	Inherits System.Windows.Forms.Form

	'ビュー用コレクション

	'印刷用オブジェクト

#Region "EXEL出力"
	'***************************************************************************
	'機能　：エクセルシート出力共通フォーマット
	'引数　：ws		:ワークシートオブジェクト
	'戻り値：True(成功),False(失敗)
	'機能説明 
	'備考：
	'作成：2008/10/30
	'更新履歴：
	'***************************************************************************
	Private Function gkFormat(ByVal wsName As Object) As Boolean
		'日報処理
		Try
			' Excel measures ColumnWidth in characters of the standard font, not pixels, which is
			' why fractional values such as 8.88 appear. Columns A to F are set.
			With wsName
				.Columns("A").ColumnWidth = 9			'日付（ｼﾞｭﾊﾞｲ）
				.Columns("B").ColumnWidth = 8.88		'日数
				.Columns("C").ColumnWidth = 8.88		'仕入額
				.Columns("D").ColumnWidth = 8.25		'仕入累計額
				.Columns("E").ColumnWidth = 8.88		'仕入額累計額
				.Columns("F").ColumnWidth = 8.88		'仕入額累計額
			End With
			Return True
		Catch ex As Exception
			' The Catch only rethrows. So the function either returns True or raises an error, and
			' callers never see False.
			Throw
		End Try
	End Function
	''' <summary>
	''' Sets 15 columns, A to O. This is the widest of the sheet layouts.
	''' </summary>
	Private Function shiFormat(ByVal wsName As Object) As Boolean
		'日報処理
		Try
			With wsName
				.Columns("A").ColumnWidth = 11		'伝票日付
				.Columns("B").ColumnWidth = 10		'仕入先名
				.Columns("C").ColumnWidth = 20		'商品名
				.Columns("D").ColumnWidth = 5		'入数
				.Columns("E").ColumnWidth = 6.88	'数量
				.Columns("F").ColumnWidth = 2.75	'単位
				.Columns("G").ColumnWidth = 5		'単価
				.Columns("H").ColumnWidth = 12		'金額
				.Columns("I").ColumnWidth = 35		'備考
				.Columns("J").ColumnWidth = 4.63	'課税区分
				.Columns("K").ColumnWidth = 6		'税率
				.Columns("L").ColumnWidth = 7.75	'税区分
				.Columns("M").ColumnWidth = 8.63	'内税対象額
				.Columns("N").ColumnWidth = 4.63	'外税額
				.Columns("O").ColumnWidth = 4.75	'計上対象
			End With
			Return True
		Catch ex As Exception
			Throw
		End Try
	End Function
	''' <summary>
	''' Sets columns A to K. The width comments follow the sheet's column order, not the order of
	''' harView's on-screen columns.
	''' </summary>
	Private Function harFormat(ByVal wsName As Object) As Boolean
		'日報処理
		Try
			With wsName
				.Columns("A").ColumnWidth = 11		'伝票日付
				.Columns("B").ColumnWidth = 9.75	'取引先名
				.Columns("C").ColumnWidth = 20		'区分
				.Columns("D").ColumnWidth = 6.88	'項目
				.Columns("E").ColumnWidth = 2.75	'税区分
				.Columns("F").ColumnWidth = 5		'金額
				.Columns("G").ColumnWidth = 24.63	'備考
				.Columns("H").ColumnWidth = 9.38	'手形期日
				.Columns("I").ColumnWidth = 8.38	'手形No
				.Columns("J").ColumnWidth = 8.25	'銀行名
				.Columns("K").ColumnWidth = 13		'銀行名
			End With
			Return True
		Catch ex As Exception
			Throw
		End Try
	End Function

	'***************************************************************************
	'機能　：エクセルシートフォーマット
	'引数　：ws		:ワークシートオブジェクト
	'戻り値：True(成功),False(失敗)
	'機能説明 
	'備考：
	'作成：2008/10/30
	'更新履歴：
	'***************************************************************************
	Private Function NpShiFormat(ByVal wsName As Object) As Boolean
		' Sets four columns, matching the four columns of NpShiView: code, name, and two amounts.
		Try
			'仕入先別仕入一覧表
			With wsName
				.Columns("A").ColumnWidth = 9		'コード
				.Columns("B").ColumnWidth = 20		'仕入先名
				.Columns("C").ColumnWidth = 10		'日報
				.Columns("D").ColumnWidth = 10		'月報
			End With
			Return True
		Catch ex As Exception
			Throw
		End Try
	End Function
	''' <summary>
	''' Uses the same widths as NpShiFormat. Only the caption of column B differs.
	''' </summary>
	Private Function NpSyShiFormat(ByVal wsName As Object) As Boolean
		Try
			'商品別仕入一覧表
			With wsName
				.Columns("A").ColumnWidth = 9		'コード
				.Columns("B").ColumnWidth = 20		'商品名
				.Columns("C").ColumnWidth = 10		'日報
				.Columns("D").ColumnWidth = 10		'月報
			End With
			Return True
		Catch ex As Exception
			Throw
		End Try
	End Function
#End Region

#Region "Viewデータ整形"
	'***************************************************************************
	'機能　：仕入一覧用ビューコントロールの初期化
	'引数：なし
	'戻り値：True(成功),False(失敗) 
	'機能説明
	'備考：
	'作成：2008/10/30
	'更新履歴：
	'***************************************************************************
	Private Function viewInt() As Boolean
		Try
			With shiView
				' Columns are cleared first, so calling viewInt again rebuilds the headers instead
				' of adding duplicate columns.
				.Columns.Clear()
				.Width = 725
				.View = View.Details
				.LabelEdit = False
				.HideSelection = False
				' With AllowColumnReorder on, the user can drag columns. On-screen order can then
				' differ from column index order, but sub-item indexes stay the same.
				.AllowColumnReorder = True
				.FullRowSelect = True
				.GridLines = True

				' The twelve widths add up to 720 (70+100+30+50+40+160+40+40+60+70+30+30), which
				' is 5 less than the control width of 725.
				.Columns.Add("伝票日付", 70, HorizontalAlignment.Right)
				.Columns.Add("仕入先名", 100, HorizontalAlignment.Left)
				.Columns.Add("税", 30, HorizontalAlignment.Center)
				.Columns.Add("伝票No", 50, HorizontalAlignment.Right)
				.Columns.Add("取引", 40, HorizontalAlignment.Left)
				.Columns.Add("商品名", 160, HorizontalAlignment.Left)
				.Columns.Add("数量", 40, HorizontalAlignment.Right)
				.Columns.Add("単位", 40, HorizontalAlignment.Left)
				.Columns.Add("単価", 60, HorizontalAlignment.Right)
				.Columns.Add("金額", 70, HorizontalAlignment.Right)
				.Columns.Add("課", 30, HorizontalAlignment.Left)
				.Columns.Add("締", 30, HorizontalAlignment.Left)
			End With
			'手形データ
			With harView
				.Columns.Clear()
				.Width = 725
				.View = View.Details
				.LabelEdit = False
				.HideSelection = False
				.AllowColumnReorder = True
				.FullRowSelect = True
				.GridLines = True

				'ヘッダーの設定
				.Columns.Add("伝票日付", 70, HorizontalAlignment.Right)
				' The nine widths of harView also add up to 720 inside a width of 725.
				.Columns.Add("取引先名", 100, HorizontalAlignment.Left)
				.Columns.Add("伝票No", 50, HorizontalAlignment.Right)
				.Columns.Add("区分", 50, HorizontalAlignment.Left)
				.Columns.Add("備考", 140, HorizontalAlignment.Left)
				.Columns.Add("金額", 60, HorizontalAlignment.Right)
				.Columns.Add("手形期日", 75, HorizontalAlignment.Right)
				.Columns.Add("手形No", 65, HorizontalAlignment.Left)
				.Columns.Add("銀行名", 110, HorizontalAlignment.Left)
			End With

			'仕入店別仕入集計
			With NpShiView
				.Columns.Clear()
				.Width = 395
				.View = View.Details
				.LabelEdit = False
				.HideSelection = False
				.AllowColumnReorder = True
				.FullRowSelect = True
				.GridLines = True

				' Here 70+160+80+80 = 390 fits inside the width of 395. Code is left-aligned in
				' this view but right-aligned in NpSyShiView.
				.Columns.Add("コード", 70, HorizontalAlignment.Left)
				.Columns.Add("仕入先名", 160, HorizontalAlignment.Left)
				.Columns.Add("日報", 80, HorizontalAlignment.Right)
				.Columns.Add("月報", 80, HorizontalAlignment.Right)
			End With
			'商品別仕入集計
			With NpSyShiView
				.Columns.Clear()
				.Width = 395
				.View = View.Details
				.LabelEdit = False
				.HideSelection = False
				.AllowColumnReorder = True
				.FullRowSelect = True
				.GridLines = True

				.Columns.Add("コード", 70, HorizontalAlignment.Right)
				.Columns.Add("商品名", 160, HorizontalAlignment.Left)
				.Columns.Add("日報", 80, HorizontalAlignment.Right)
				.Columns.Add("月報", 80, HorizontalAlignment.Right)
			End With

			Return True
		Catch ex As Exception
			Throw
		End Try

	End Function
	'***************************************************************************
	'機能　：表示用日付データ取得
	'引数　：フォーム日付指定コントロール
	'戻り値：日付文字列(YY/MM/DD)
	'機能説明
	'備考：
	'作成：2008/10/30
	'更新履歴：
	'***************************************************************************
	Private Function selDate() As String
		' The text is joined as year, sMark, month, sMark, day, in that order, before it is passed
		' to cnvSeireki.
		Dim wstr As String = cmbNen.Text & sMark
		wstr = wstr & cmbMonth.Text & sMark
		wstr = wstr & cmbDay.Text
		' The function name is assigned and then returned, so both the name variable and the
		' Return give the same string.
		selDate = cnvSeireki(wstr)
		Return selDate
	End Function
	Private Function selEndDate() As String
		Dim wstr As String = cmbToNen.Text & sMark
		wstr = wstr & cmbToMonth.Text & sMark
		wstr = wstr & cmbtoDay.Text
		selEndDate = cnvSeireki(wstr)
		Return selEndDate
	End Function
	Private Function startEnd() As Boolean
		Try
			' The two dates are compared as strings, so the order is text order. The result is
			' False only when the end date string sorts before the start date string; equal dates
			' give True.
			If selEndDate() < selDate() Then
				Return False
			Else
				Return True
			End If
		Catch ex As Exception
			Throw
		End Try
	End Function

#End Region


#Region "印刷処理"
	'***************************************************************************
	'機能　：印刷処理
	'引数　：プリントオブジェクト
	'機能説明
	'備考：
	'作成：2008/10/30
	'更新履歴：
	'***************************************************************************
	Private Sub prtDoc_PrintPage(ByVal sender As Object, _
			ByVal e As System.Drawing.Printing.PrintPageEventArgs)
		' prtScaleSet runs before the Try block, so it receives the sender and this page's
		' Graphics before any drawing happens.
		prtScaleSet(sender, e.Graphics)
		Try
			' The page's Graphics is stored in the form field prtObj before any print routine is
			' called.
			prtObj = e.Graphics

			'ドキュメンﾄプレパレーション出力
			If NpPage.SelectedIndex = 0 Then
				' When a routine returns True, PrintDocument raises PrintPage again for the next
				' page; False ends the job.
				e.HasMorePages = DenprintMei(in1Dtb, in1Mtb, in2Dtb, in2Mtb)

				'明細一覧表印刷
			ElseIf NpPage.SelectedIndex = 1 Or NpPage.SelectedIndex = 2 Then
				' For tabs 1 and 2, GetDispData and intFunc(False) run again on every page event,
				' before that page is drawn.
				If GetDispData() Then
					If intFunc(False) Then
						'日報
						If NpPage.SelectedIndex = 1 Then
							' Tab 1 prints through shiPrintMei and tab 2 through harPrintMei.
							e.HasMorePages = shiPrintMei()
						ElseIf NpPage.SelectedIndex = 2 Then
							'月報
							e.HasMorePages = harPrintMei()
						End If
					Else
						' On either failure, errProc is called and HasMorePages keeps its default
						' of False, so printing stops after this page.
						errProc("frmNpShiire-prtDoc_PrintPage", "印刷データ再編成に失敗しました")
					End If
				Else
					errProc("frmNpShiire-prtDoc_PrintPage", "印刷データ取得に失敗しました")
				End If

				'仕入先，商品別売上集計
			ElseIf NpPage.SelectedIndex = 3 Then
				' Tab 3 prints the supplier summary from npViewSh.
				e.HasMorePages = NpShiprintMei(npViewSh)
			Else
				' Any index other than 0 to 3 reaches this branch and prints from npViewSy.
				e.HasMorePages = NpSyShiprintMei(npViewSy)
			End If
		Catch ex As Exception
			Throw
		End Try
	End Sub
#End Region
End Class
