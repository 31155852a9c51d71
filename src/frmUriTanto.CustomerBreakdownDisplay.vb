' Fills two list views with sales and gross-profit figures, each row showing amounts, a profit
' rate and share percentages. tk_meisai_DispFunc first calls 内訳Set(-1), which must fill
' tanMeiArrayList. It then takes each row's name from the FT10 table by matching codes, and
' measures every row against the list's last row. sy_DispFunc fills sy_header from the list it is
' passed, measuring rows against totals it computes from that same list. Both functions rethrow
' any exception, so they return True only after the whole fill finishes.
Option Strict Off
Option Explicit On

Partial Public Class frmUriTanto
	Inherits System.Windows.Forms.Form

	Private Function tk_meisai_DispFunc() As Boolean
		Dim cnt As Integer
		Dim i As Long
		Dim j As Long
		Dim strSQL As String
		Dim FT10ArrayList As ArrayList
		Dim codeArrayList As ArrayList
		Dim avgf As Single
		Dim preCnt As Long
		Dim tempItem As System.Windows.Forms.ListViewItem

		cnt = 0
		i = 0
		FT10ArrayList = New ArrayList
		codeArrayList = New ArrayList
		j = 0
		avgf = 0
		preCnt = 0

		Try
			' When 内訳Set(-1) returns False, nothing is redrawn, yet the function still returns
			' True.
			If 内訳Set(-1) Then
				' The last entry of tanMeiArrayList is treated as the total row: it is the
				' denominator of both share columns and gets the highlight colour.
				preCnt = tanMeiArrayList.Count - 1
				strSQL = "select * from FT10 order by FT10010"

				If FETCHCLS.fetchFT10(strSQL, FT10ArrayList) Then
					For i = 0 To FT10ArrayList.Count - 1
						' codeArrayList is built in the same order as FT10ArrayList, so an index
						' found in it also points at the matching FT10 record.
						codeArrayList.Add(FT10ArrayList.Item(i).FT10010R)
					Next
				End If

				If tanMeiArrayList.Count <> 0 Then
					With tanTkView
						.Items.Clear()
						For cnt = 0 To tanMeiArrayList.Count - 1
							tempItem = New System.Windows.Forms.ListViewItem
							tempItem.Text = tanMeiArrayList.Item(cnt).tanMCode
							' A code with no FT10 record gets the total caption instead of a name,
							' as the total row is expected to.
							j = codeArrayList.IndexOf(tanMeiArrayList.Item(cnt).tanMCode)
							If j <> -1 Then
								tempItem.SubItems.Add(FT10ArrayList.Item(j).FT10060R)
							Else
								tempItem.SubItems.Add("◆◇　合計　◇◆")
							End If

							tempItem.SubItems.Add(Format(tanMeiArrayList.Item(cnt).tanMMuri, "#,##0"))
							tempItem.SubItems.Add(Format(tanMeiArrayList.Item(cnt).tanMMara, "#,##0"))
							' The rate is 0 unless both amounts are non-zero. For example,
							' tanMMara 250 over tanMMuri 1000 gives 25.00.
							If (tanMeiArrayList.Item(cnt).tanMMuri <> 0) And (tanMeiArrayList.Item(cnt).tanMMara <> 0) Then
								avgf = tanMeiArrayList.Item(cnt).tanMMara / tanMeiArrayList.Item(cnt).tanMMuri * 100
							Else
								avgf = 0
							End If
							tempItem.SubItems.Add(Format(avgf, "###0.00"))
							tempItem.SubItems.Add(Format(tanMeiArrayList.Item(cnt).tanMRuri, "#,##0"))
							tempItem.SubItems.Add(Format(tanMeiArrayList.Item(cnt).tanMRara, "#,##0"))
							If (tanMeiArrayList.Item(cnt).tanMRuri <> 0) And (tanMeiArrayList.Item(cnt).tanMRara <> 0) Then
								avgf = tanMeiArrayList.Item(cnt).tanMRara / tanMeiArrayList.Item(cnt).tanMRuri * 100
							Else
								avgf = 0
							End If
							tempItem.SubItems.Add(Format(avgf, "###0.00"))
							' This is the row's share of the total row. For example, 300 against a
							' total of 1200 gives 25.00, and the total row itself always shows
							' 100.00.
							If (tanMeiArrayList.Item(cnt).tanMRuri <> 0) And (tanMeiArrayList.Item(preCnt).tanMRuri <> 0) Then
								avgf = tanMeiArrayList.Item(cnt).tanMRuri / tanMeiArrayList.Item(preCnt).tanMRuri * 100
							Else
								avgf = 0
							End If
							tempItem.SubItems.Add(Format(avgf, "###0.00"))
							If (tanMeiArrayList.Item(cnt).tanMRara <> 0) And (tanMeiArrayList.Item(preCnt).tanMRara <> 0) Then
								avgf = tanMeiArrayList.Item(cnt).tanMRara / tanMeiArrayList.Item(preCnt).tanMRara * 100
							Else
								avgf = 0
							End If
							tempItem.SubItems.Add(Format(avgf, "###0.00"))
							If cnt = (tanMeiArrayList.Count - 1) Then
								tempItem.BackColor = System.Drawing.Color.AliceBlue
							End If
							.Items.Add(tempItem)
						Next
					End With
					' Width is 749 at 12 or more rows and 735 below that.
					If (tanMeiArrayList.Count >= 12) Then
						tanTkView.Width = 749
					Else
						tanTkView.Width = 735
					End If
				End If
			End If

			tk_meisai_DispFunc = True
		Catch ex As Exception
			Throw
		End Try

	End Function

	Private Function sy_DispFunc(ByRef FS41ArrayList As ArrayList) As Boolean
		Dim i As Integer
		Dim avgf As Single
		Dim uriTtl As Long
		Dim araTtl As Long
		avgf = 0
		' Both totals are taken over every entry in the list, including any subtotal entries it
		' holds.
		uriTtl = 売上合計(FS41ArrayList)
		araTtl = 粗利合計(FS41ArrayList)

		Try
			If FS41ArrayList.Count <> 0 Then
				With sy_header
					.Items.Clear()
					For i = 0 To FS41ArrayList.Count - 1

						.Items.Add(FS41ArrayList.Item(i).tanCode, 0)
						.Items(i).SubItems.Add(FS41ArrayList.Item(i).tanName)
						.Items(i).SubItems.Add(Format(FS41ArrayList.Item(i).tanMuri, "#,##0"))
						.Items(i).SubItems.Add(Format(FS41ArrayList.Item(i).tanMara, "#,##0"))
						If (FS41ArrayList.Item(i).tanMuri <> 0) And (FS41ArrayList.Item(i).tanMara <> 0) Then
							avgf = FS41ArrayList.Item(i).tanMara / FS41ArrayList.Item(i).tanMuri * 100
						Else
							avgf = 0
						End If
						.Items(i).SubItems.Add(Format(avgf, "###0.00"))
						.Items(i).SubItems.Add(Format(FS41ArrayList.Item(i).tanRuri, "#,##0"))
						.Items(i).SubItems.Add(Format(FS41ArrayList.Item(i).tanRara, "#,##0"))
						If (FS41ArrayList.Item(i).tanRuri <> 0) And (FS41ArrayList.Item(i).tanRara <> 0) Then
							avgf = FS41ArrayList.Item(i).tanRara / FS41ArrayList.Item(i).tanRuri * 100
						Else
							avgf = 0
						End If
						.Items(i).SubItems.Add(Format(avgf, "###0.00"))
						' This is the share of the list-wide total. For example, tanRuri 300 with
						' uriTtl 1200 gives 25.00, and a zero total yields 0.
						If (FS41ArrayList.Item(i).tanRuri <> 0) And (uriTtl <> 0) Then
							avgf = FS41ArrayList.Item(i).tanRuri / uriTtl * 100
						Else
							avgf = 0
						End If
						.Items(i).SubItems.Add(Format(avgf, "###0.00"))
						If (FS41ArrayList.Item(i).tanRara <> 0) And (araTtl <> 0) Then
							avgf = FS41ArrayList.Item(i).tanRara / araTtl * 100
						Else
							avgf = 0
						End If
						.Items(i).SubItems.Add(Format(avgf, "###0.00"))
						' Rows whose code compares equal to Nothing are highlighted, except the
						' final row.
						If (FS41ArrayList.Item(i).tanCode = Nothing) And i <> (FS41ArrayList.Count - 1) Then
							.Items(i).BackColor = System.Drawing.Color.AliceBlue
						End If
					Next
				End With
				' Width is 749 at 4 or more rows and 735 below that.
				If (FS41ArrayList.Count >= 4) Then
					sy_header.Width = 749
				Else
					sy_header.Width = 735
				End If
			End If
			sy_DispFunc = True
		Catch ex As Exception
			Throw
		End Try

	End Function
End Class
