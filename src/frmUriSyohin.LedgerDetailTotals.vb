' Two helpers on the form turn FT47ArrayList rows into a summary. xyLafSySum folds each
' FS50ArrayList record into the row with the same code. xyEdit then reorders the rows by the index
' order that COMMONMDL.comSortDesc returns for their xyRuri values, and appends one totals row.
' Totals include the accumulated amounts only if xyLafSySum has already run on the same list.
' Option Strict Off lets the code read fields such as xyRuri from untyped ArrayList items through
' late binding.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmUriSyohin
	Inherits System.Windows.Forms.Form
	Private Function xyEdit(ByRef FT47ArrayList As ArrayList) As Boolean
		Dim i As Integer
		Dim j As Integer
		' comSortDescAry collects each row's xyRuri in list order. sortAry then receives positions
		' into FT47ArrayList, and the second loop reads the rows in that order.
		Dim comSortDescAry() As Long = New Long() {}
		Dim sortAry() As Long = New Long() {}
		Dim xyEditArryLst As ArrayList = New ArrayList
		Dim xyLaf As FETCHCLS.xyLaf
		Dim xyLaf2 As FETCHCLS.xyLaf
		Dim xyLaf3 As FETCHCLS.xyLaf
		
		i = 0
		j = 0
		Dim TgokeiM As Long
		Dim TgokeiS As Long
		Dim TuGokeiM As Long
		Dim TuGokeiS As Long
		TgokeiM = 0
		TgokeiS = 0
		TuGokeiM = 0
		TuGokeiS = 0
		
		Try
			
			For i = 0 To FT47ArrayList.Count - 1
				ReDim Preserve comSortDescAry(i)
				comSortDescAry(i) = FT47ArrayList.Item(i).xyRuri
			Next 
			
			If COMMONMDL.comSortDesc(comSortDescAry, sortAry) = False Then
				' A failed sort leaves FT47ArrayList untouched and returns False.
				xyEdit = False : Exit Function
			End If
			
			' The rows are copied into xyEditArryLst in sorted order first, because FT47ArrayList
			' is cleared and refilled from this copy.
			For i = 0 To FT47ArrayList.Count - 1
				xyLaf = New FETCHCLS.xyLaf
				xyLaf.xyCode = FT47ArrayList.Item(sortAry(i)).xyCode
				xyLaf.xySyCode = FT47ArrayList.Item(sortAry(i)).xySyCode
				xyLaf.xyBunCode = FT47ArrayList.Item(sortAry(i)).xyBUnCode
				xyLaf.xyMsu = FT47ArrayList.Item(sortAry(i)).xyMsu
				xyLaf.xyMuri = FT47ArrayList.Item(sortAry(i)).xyMuri
				xyLaf.xyMara = FT47ArrayList.Item(sortAry(i)).xyMara
				xyLaf.xyRsu = FT47ArrayList.Item(sortAry(i)).xyRsu
				xyLaf.xyRuri = FT47ArrayList.Item(sortAry(i)).xyRuri
				xyLaf.xyRara = FT47ArrayList.Item(sortAry(i)).xyRara
				xyLaf.xyTanka = FT47ArrayList.Item(sortAry(i)).xyTanka
				xyLaf.xyDataCnt = FT47ArrayList.Item(sortAry(i)).xyDataCnt
				xyEditArryLst.Add(xyLaf)
			Next 
			
			FT47ArrayList.Clear()
			
			For i = 0 To xyEditArryLst.Count - 1
				xyLaf2 = New FETCHCLS.xyLaf
				xyLaf2.xyCode = xyEditArryLst.Item(i).xyCode
				xyLaf2.xySyCode = xyEditArryLst.Item(i).xySyCode
				xyLaf2.xyBunCode = xyEditArryLst.Item(i).xyBunCode
				xyLaf2.xyMsu = xyEditArryLst.Item(i).xyMsu
				xyLaf2.xyMuri = xyEditArryLst.Item(i).xyMuri
				xyLaf2.xyMara = xyEditArryLst.Item(i).xyMara
				xyLaf2.xyRsu = xyEditArryLst.Item(i).xyRsu
				xyLaf2.xyRuri = xyEditArryLst.Item(i).xyRuri
				xyLaf2.xyRara = xyEditArryLst.Item(i).xyRara
				xyLaf2.xyTanka = xyEditArryLst.Item(i).xyTanka
				xyLaf2.xyDataCnt = xyEditArryLst.Item(i).xyDataCnt
				
				' Only the four amount fields are totalled. Quantities xyMsu, xyRsu and xyDataCnt
				' get no grand total.
				TgokeiM += xyEditArryLst.Item(i).xyMuri
				TgokeiS += xyEditArryLst.Item(i).xyMara
				TuGokeiM += xyEditArryLst.Item(i).xyRuri
				TuGokeiS += xyEditArryLst.Item(i).xyRara
				
				FT47ArrayList.Add(xyLaf2)
			Next 
			
			' The totals row sets only the four amount fields, so its codes keep their defaults.
			' It is always the last element, and the list grows by one on each successful call.
			xyLaf3 = New FETCHCLS.xyLaf
			xyLaf3.xyMuri = TgokeiM
			xyLaf3.xyMara = TgokeiS
			xyLaf3.xyRuri = TuGokeiM
			xyLaf3.xyRara = TuGokeiS
			
			FT47ArrayList.Add(xyLaf3)
			
			xyEdit = True
			Exit Function
		Catch ex As Exception
			Throw
		End Try
	End Function
	
	''' <summary>
	''' Records are matched to rows by code and applied in place. The M fields take only records
	''' dated inside the selected range, while the R fields take every matched record.
	''' </summary>
	Private Function xyLafSySum(ByRef FT47ArrayList As ArrayList, ByRef FS50ArrayList As ArrayList) As Boolean
		Dim selDt As COMMONMDL.fromToDate
		selDt = New COMMONMDL.fromToDate
		Dim xyLafCodeAry As ArrayList = New System.Collections.ArrayList
		Dim xyLafCodeNum As Long = 0
		Dim i As Long = 0
		Try
			' If the range can't be built, errProc reports it, no row changes, and the function
			' still returns True.
			If COMMONMDL.fromToSet(selDate(), selDt) = True Then
				' xyLafCodeAry mirrors FT47ArrayList position by position, so IndexOf yields the
				' row index. With duplicate codes, only the first matching row is updated.
				For i = 0 To FT47ArrayList.Count - 1
					xyLafCodeAry.Add(FT47ArrayList.Item(i).xyCode)
				Next 
				For i = 0 To FS50ArrayList.Count - 1
					xyLafCodeNum = xyLafCodeAry.IndexOf(FS50ArrayList(i).FS50070R)
					' Records whose FS50070R matches no row are skipped.
					If Not xyLafCodeNum = -1 Then
						' A flag of "1" adds and any other value subtracts. For example, an
						' out-of-range record with flag "1" and FS50180R = 5 adds 5 to xyRsu and
						' leaves xyMsu unchanged.
						If FS50ArrayList(i).FS50020R = "1" Then
							' Both range bounds are inclusive.
							If FS50ArrayList(i).FS50040R >= selDt.startDay And FS50ArrayList(i).FS50040R <= selDt.endDay Then
								FT47ArrayList(xyLafCodeNum).xyMsu = FT47ArrayList(xyLafCodeNum).xyMsu + FS50ArrayList(i).FS50180R
								FT47ArrayList(xyLafCodeNum).xyMuri = FT47ArrayList(xyLafCodeNum).xyMuri + FS50ArrayList(i).FS50200R
								FT47ArrayList(xyLafCodeNum).xyMara = FT47ArrayList(xyLafCodeNum).xyMara + FS50ArrayList(i).FS50220R
							End If
							FT47ArrayList(xyLafCodeNum).xyRsu = FT47ArrayList(xyLafCodeNum).xyRsu + FS50ArrayList(i).FS50180R
							FT47ArrayList(xyLafCodeNum).xyRuri = FT47ArrayList(xyLafCodeNum).xyRuri + FS50ArrayList(i).FS50200R
							FT47ArrayList(xyLafCodeNum).xyRara = FT47ArrayList(xyLafCodeNum).xyRara + FS50ArrayList(i).FS50220R
						Else
							If FS50ArrayList(i).FS50040R >= selDt.startDay And FS50ArrayList(i).FS50040R <= selDt.endDay Then
								FT47ArrayList(xyLafCodeNum).xyMsu = FT47ArrayList(xyLafCodeNum).xyMsu - FS50ArrayList(i).FS50180R
								FT47ArrayList(xyLafCodeNum).xyMuri = FT47ArrayList(xyLafCodeNum).xyMuri - FS50ArrayList(i).FS50200R
								FT47ArrayList(xyLafCodeNum).xyMara = FT47ArrayList(xyLafCodeNum).xyMara - FS50ArrayList(i).FS50220R
							End If
							FT47ArrayList(xyLafCodeNum).xyRsu = FT47ArrayList(xyLafCodeNum).xyRsu - FS50ArrayList(i).FS50180R
							FT47ArrayList(xyLafCodeNum).xyRuri = FT47ArrayList(xyLafCodeNum).xyRuri - FS50ArrayList(i).FS50200R
							FT47ArrayList(xyLafCodeNum).xyRara = FT47ArrayList(xyLafCodeNum).xyRara - FS50ArrayList(i).FS50220R
						End If
						' xyDataCnt counts every matched record, whether it was added or
						' subtracted and whether or not it fell in range.
						FT47ArrayList(xyLafCodeNum).xyDataCnt = FT47ArrayList(xyLafCodeNum).xyDataCnt + 1
					End If
				Next 
			Else
				COMMONMDL.errProc("frmUriSyohin-xyLafSySum", "集計日付範囲取得に失敗しました")
			End If
			
			xyLafSySum = True
			Exit Function
		Catch ex As Exception
			Throw
		End Try
	End Function
End Class
