' Turns purchase detail rows into per-slip listings with subtotal and grand-total rows, then shows
' them in the shiView list. shiMoDataEdit walks FS50ArrayList in order, copies non-tax rows into
' FS50Edit through shiFT50Set, and adds summary rows that leave FS50010R unset. shiDispFunc
' renders a list of that shape: rows with FS50010R set become detail lines, and the others become
' bracketed total lines.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmNpShiire
	Inherits System.Windows.Forms.Form
	
	'入力表示Function
	Private Function shiDispFunc(ByRef FS50Edit As ArrayList, ByRef FS10ArrayList As ArrayList, _
	ByRef FS10IndexArray As ArrayList) As Boolean
		Dim tmpHatIndex As Long
		Dim MeisaiNo As Long
		Dim i As Long
		
		MeisaiNo = 0
		i = 0
		
		Try
			With Me.shiView
				'描画停止
				.BeginUpdate()
				'既に明細がある場合は、一旦クリア
				.Items.Clear()
				
				'ListViewを設定する
				For i = 0 To FS50Edit.Count - 1
					'明細行か計行かを判定し、項目を追加
					Dim LVitem As New ListViewItem
					' An empty FS50010R marks a summary row, such as the subtotal and total rows
					' that shiMoDataEdit builds without setting that field.
					If FS50Edit.Item(i).FS50010R <> Nothing Then
						LVitem = New ListViewItem
						If FS50Edit.Item(i).FS50060R = 1 Then
							LVitem.Text = FS50Edit.Item(i).FS50030R
							' FS10IndexArray is searched for the key, and the position found is
							' used to index FS10ArrayList, so the two lists must stay aligned. A
							' miss (-1) leaves both columns blank.
							tmpHatIndex = FS10IndexArray.IndexOf(FS50Edit.Item(i).FS50070R)
							If tmpHatIndex <> -1 Then
								LVitem.SubItems.Add(FS10ArrayList.Item(tmpHatIndex).FS10060R)
								LVitem.SubItems.Add(VB.Left(zeiName(FS10ArrayList.Item(tmpHatIndex).FS10160R, False), 1))
							Else
								LVitem.SubItems.Add("")
								LVitem.SubItems.Add("")
							End If
						Else
							LVitem.Text = ""
							LVitem.SubItems.Add("")
							LVitem.SubItems.Add("")
						End If
						LVitem.SubItems.Add(FS50Edit.Item(i).FS50050R)
						LVitem.SubItems.Add(kName(FS50Edit.Item(i).FS50010R, FS50Edit.Item(i).FS50020R))
						LVitem.SubItems.Add(FS50Edit.Item(i).FS50140R)
						' The quantity here and the amount below are multiplied by the cmpMark
						' result for the row's FS50010R and FS50020R codes before formatting.
						LVitem.SubItems.Add(Format((cmpMark(FS50Edit.Item(i).FS50010R, FS50Edit.Item(i).FS50020R) * FS50Edit.Item(i).FS50180R), editSu(0)))
						LVitem.SubItems.Add(FS50Edit.Item(i).FS50160R)
						LVitem.SubItems.Add(Format(FS50Edit.Item(i).FS50190R, "#####0.00"))
						LVitem.SubItems.Add(Format(cmpMark(FS50Edit.Item(i).FS50010R, FS50Edit.Item(i).FS50020R) * FS50Edit.Item(i).FS50200R, "#,##0"))
						LVitem.SubItems.Add(VB.Left(SyzeiName(FS50Edit.Item(i).FS50170R), 1))
						LVitem.SubItems.Add(FS50Edit.Item(i).FS50250R)
						.Items.Add(LVitem)
					Else
						'計行の場合、消費税と合計を表示
						LVitem.Text = ""
						LVitem.SubItems.Add("")
						LVitem.SubItems.Add("")
						LVitem.SubItems.Add("")
						LVitem.SubItems.Add("")
						LVitem.SubItems.Add("(" & FS50Edit.Item(i).FS50140R)
						LVitem.SubItems.Add("")
						' "#,###" shows nothing for a zero tax, and the 税 marker is added only
						' when the tax is nonzero.
						If CLng(FS50Edit.Item(i).FS50180R) <> 0 Then
							LVitem.SubItems.Add("税")
						Else
							LVitem.SubItems.Add("")
						End If
						LVitem.SubItems.Add(Format(CLng(FS50Edit.Item(i).FS50180R), "#,###"))
						LVitem.SubItems.Add(Format(FS50Edit.Item(i).FS50200R, "#,##0") & ")")
						
						' Only the final row is shaded, which is the grand-total row when the list
						' comes from shiMoDataEdit.
						If i = FS50Edit.Count - 1 Then
							LVitem.BackColor = System.Drawing.Color.AliceBlue
						End If
						.Items.Add(LVitem)
					End If
					
					'３００件づつDoEventsを回す
					MeisaiNo = MeisaiNo + 1
					' This fires at row counts 300, 600 and so on, letting the UI pump messages
					' during long loads and restoring the wait cursor afterwards.
					If MeisaiNo >= 300 And CDbl(MeisaiNo Mod 300) = 0 Then
						System.Windows.Forms.Application.DoEvents()
						System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
					End If
				Next 
				
				' The list is made wider when it holds more than 20 rows.
				If FS50Edit.Count > 20 Then
					.Width = 739
				Else
					.Width = 725
				End If
				'描画開始
				.EndUpdate()
				'フォーカスをセット
				.Focus()
			End With
			shiDispFunc = True
		Catch exception As Exception
			
			Throw
		Finally
			' Runs on both success and failure, so the wait cursor set in the loop never stays on.
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		End Try
	End Function
	
	''' <summary>
	''' Requires rows of the same slip (FS50050R) to be next to each other, because a subtotal is
	''' emitted each time the slip number changes.
	''' </summary>
	Private Function shiMoDataEdit() As Boolean
		Dim i As Long
		Dim nukiMeisai As Integer
		Dim Keep_Meisai As Long
		Dim GoukeiKei_all As Long
		Dim GoukeiKei As Long
		Dim GoukeiHatZei_all As Long
		Dim GoukeiHatZei As Long
		
		i = 0
		Keep_Meisai = 0
		GoukeiKei_all = 0
		GoukeiKei = 0
		GoukeiHatZei_all = 0
		GoukeiHatZei = 0
		nukiMeisai = Nothing
		
		Try
			'明細を伝票単位に編集する
			If FS50ArrayList.Count <> 0 Then
				For i = 0 To FS50ArrayList.Count - 1
					' The first row only records its slip number. No subtotal is emitted before
					' it.
					If Keep_Meisai = 0 Then
						Keep_Meisai = FS50ArrayList.Item(i).FS50050R
					Else
						If Keep_Meisai <> FS50ArrayList.Item(i).FS50050R Then
							'明細が複数行か消費税がある場合は、伝票計を追加
							If (nukiMeisai > 1) Or (GoukeiHatZei <> 0) Then
								Dim FS50TypeGK As New FETCHCLS.FS50TYPE
								' A subtotal appears only when the slip had more than one row (tax
								' rows included) or a nonzero tax. For example, goods rows of 1000
								' (type "1") and 200 (other type), plus 80 tax, give FS50180R 80
								' and FS50200R 1000-200+80 = 880.
								FS50TypeGK.FS50140R = "伝票No." & Keep_Meisai & "計"
								FS50TypeGK.FS50180R = GoukeiHatZei
								FS50TypeGK.FS50200R = GoukeiKei + GoukeiHatZei
								FS50Edit.Add(FS50TypeGK)
							End If
							
							Keep_Meisai = FS50ArrayList.Item(i).FS50050R
							' Counters are reset for the new slip. nukiMeisai becomes 1 once the
							' current row is counted below.
							GoukeiKei = 0
							GoukeiHatZei = 0
							nukiMeisai = 0
						End If
					End If
					'消費税以外の明細の場合
					If FS50ArrayList.Item(i).FS50120R <> "zeicode" Then
						'計集計用にワークに移す
						shiFT50Set(i, FS50ArrayList, FS50Edit)
						' Type "1" amounts add to the totals, and every other type subtracts.
						If FS50ArrayList.Item(i).FS50020R = "1" Then
							GoukeiKei = GoukeiKei + FS50ArrayList.Item(i).FS50200R
							GoukeiKei_all = GoukeiKei_all + FS50ArrayList.Item(i).FS50200R
						Else
							GoukeiKei = GoukeiKei - FS50ArrayList.Item(i).FS50200R
							GoukeiKei_all = GoukeiKei_all - FS50ArrayList.Item(i).FS50200R
						End If
					Else
						'消費税の場合は、伝票別の消費税を保持
						If FS50ArrayList.Item(i).FS50020R = "1" Then
							GoukeiHatZei = GoukeiHatZei + FS50ArrayList.Item(i).FS50200R
							GoukeiHatZei_all = GoukeiHatZei_all + FS50ArrayList.Item(i).FS50200R
						Else
							GoukeiHatZei = GoukeiHatZei - FS50ArrayList.Item(i).FS50200R
							GoukeiHatZei_all = GoukeiHatZei_all - FS50ArrayList.Item(i).FS50200R
						End If
					End If
					' Tax rows count toward nukiMeisai too, although they are not copied into
					' FS50Edit.
					nukiMeisai = nukiMeisai + 1
				Next 
				
				'最後の伝票の伝票計を追加
				If (nukiMeisai > 1) Or (GoukeiHatZei <> 0) Then
					Dim FS50TypeGK As New FETCHCLS.FS50TYPE
					FS50TypeGK.FS50140R = "伝票No." & Keep_Meisai & "計"
					FS50TypeGK.FS50180R = GoukeiHatZei
					FS50TypeGK.FS50200R = GoukeiKei + GoukeiHatZei
					FS50Edit.Add(FS50TypeGK)
					
				End If
				'合計行を追加
				Dim FS50Type As New FETCHCLS.FS50TYPE
				' The grand total uses the running totals across all slips and is appended only
				' when the input is non-empty.
				FS50Type.FS50140R = "◆◇ 合計 ◇◆"
				FS50Type.FS50180R = GoukeiHatZei_all
				FS50Type.FS50200R = GoukeiKei_all + GoukeiHatZei_all
				FS50Edit.Add(FS50Type)
			End If
			
			
			shiMoDataEdit = True
		Catch exception As Exception
			
			Throw
		End Try
		
	End Function
End Class
