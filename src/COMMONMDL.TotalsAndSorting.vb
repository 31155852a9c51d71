' Sums transaction amounts and slip rows, and gives sort and lookup helpers used around the slip
' entry form frmInpDen. gk2Syu reads FS50 through FETCHCLS into two nine-slot arrays, a day array
' and a period array, whose last slot holds a distinct FS50050 count instead of an amount.
' totalCmp reads the row controls of frmInpDen, writes subtotal, tax and gross boxes, and reads
' module-level values such as slipRowMax, sMark, blnKei and 取引先税通知Int, which must be set
' beforehand. comSortAsc and comSortDesc return a sorted index permutation and leave the data
' array in its original order. Every function rethrows any exception to its caller.
Option Strict Off
Option Explicit On

Partial Module COMMONMDL

    ''' <summary>
    ''' Both arrays need an upper bound of at least 8, since slots 0 to 8 are cleared and written; a
    ''' smaller array raises an index error that is rethrown. The result is True whenever no
    ''' exception escapes, also when fromToSet fails after errProc runs (the arrays then keep their
    ''' old contents) or when no rows are fetched (the arrays stay zero).
    ''' </summary>
    Public Function gk2Syu(ByVal denKub As String, ByVal fromDate As String, ByRef in2Dtb() As Long, ByRef in2Mtb() As Long) As Boolean
        Dim strSQL As String
        Dim arrData As New ArrayList
        Dim dateRange As fromToDate = New fromToDate
        '/******************************************************************************
        '/*  機能     : gk2Syu() 。
        '/*             テーブルよりデーターをセットする
        '/******************************************************************************
        Dim i As Long

        Try

            ' fromToSet fills dateRange from fromDate; startDay is the lower bound of every range
            ' below, and endDay is used only for the period count.
            If fromToSet(fromDate, dateRange) = True Then

                '// 集計配列をゼロクリアーする。
                For i = 0 To 8
                    ' Clearing comes before the fetch, so a failed fetch leaves all eighteen slots
                    ' at zero rather than stale sums.
                    in2Dtb(i) = 0
                    in2Mtb(i) = 0
                Next i

                '// データ取得
                strSQL = Nothing
                ' Amounts run from the period start up to fromDate itself, leaving out rows with
                ' FS50060 equal to 99 and rows marked '*' in FS50260; the 99 rows are counted
                ' separately below. Quotes in the string arguments are doubled so they stay inside
                ' the SQL literals.
                strSQL = "select * from FS50 where FS50010 = '" & Replace(denKub, "'", "''") & "'"
                strSQL = strSQL & " and FS50040 between '" & dateRange.startDay & "'"
                strSQL = strSQL & " and '" & Replace(fromDate, "'", "''") & "'"
                strSQL = strSQL & " and FS50060 <> " & 99
                strSQL = strSQL & " and FS50260 <> '*'"

                If FETCHCLS.fetchMei(strSQL, arrData) = True Then

                    For i = 0 To arrData.Count - 1
                        '##2００３年消費税法対応　伝票発生日で月計部に売上を移す
                        If fromDate = arrData(i).FS50040R Then
                            ' The slot is FS50020 minus 1, so a row with FS50020 "3" adds its
                            ' FS50200 to slot 2; a non-numeric FS50020 makes CInt throw.
                            in2Dtb(CInt(arrData(i).FS50020R) - 1) += arrData(i).FS50200R
                        End If

                        '// 取引先の累計を記録する
                        in2Mtb(CInt(arrData(i).FS50020R) - 1) += arrData(i).FS50200R
                    Next i

                    ' Slot 8 of both arrays is overwritten with a count, so any amount added there
                    ' from an FS50020 of 9 is replaced. The day count is the number of rows
                    ' tbDataCnt reports for distinct FS50050 values among FS50060 = 99 rows on
                    ' fromDate.
                    strSQL = Nothing
                    strSQL = "select distinct FS50050 from FS50 where FS50010 = '" & Replace(denKub, "'", "''") & "'"
                    strSQL = strSQL & " and FS50040 = '" & Replace(fromDate, "'", "''") & "'"
                    strSQL = strSQL & " and FS50060 = " & 99
                    in2Dtb(8) = FETCHCLS.tbDataCnt(strSQL)

                    ' The period count spans startDay to endDay, unlike the amounts above, which
                    ' stop at fromDate.
                    strSQL = Nothing
                    strSQL = "select distinct FS50050 from FS50 where FS50010 = '" & Replace(denKub, "'", "''") & "'"
                    strSQL = strSQL & " and FS50040 between '" & dateRange.startDay & "'"
                    strSQL = strSQL & " and '" & dateRange.endDay & "'"
                    strSQL = strSQL & " and FS50060 = " & 99
                    in2Mtb(8) = FETCHCLS.tbDataCnt(strSQL)

                End If

            Else
                Call errProc("COMMONMDL-gk2Syu", "日付の取得に失敗しました。")

            End If

            gk2Syu = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' intPageNo 0 selects the sales page with its uri controls; any other value selects the
    ''' purchase page with its shi controls. Totals are written straight into the form's text boxes.
    ''' </summary>
    Public Function totalCmp(ByVal intPageNo As Integer, ByVal denDate As String) As Boolean
        '************************************************************************
        '*　機能：　合計処理
        '*        　　画面：frmInpDen
        '*        　　引数：intPageNo － ページ数
        '************************************************************************

        Dim I As Integer
        Dim lngShKin1 As Long
        Dim lngSoKin1 As Long
        Dim lngShKin0 As Long
        Dim lngTaxKin1 As Long
        Dim lngSoKin0 As Long
        Dim lngRitu As Single
        Dim lngTaxKin As Long
        Dim strTaxKan As String
        Dim strTaxHasuu As String

        Try

            '// 取引先が未入力の場合は終了！
            If frmInpDen.txtTrCode.Text = Nothing Then
                ' No total box is touched when the customer code is empty.
                totalCmp = True
                Exit Function
            End If

            ' The tax date is built from the year, month and day combo boxes joined by sMark, then
            ' converted by cnvSeireki before zeiKin uses it.
            strTaxKan = frmInpDen.cmbNen.Text & sMark
            strTaxKan = strTaxKan & frmInpDen.cmbMonth.Text & sMark
            strTaxKan = strTaxKan & frmInpDen.cmbDay.Text
            strTaxKan = cnvSeireki(strTaxKan)

            If intPageNo = 0 Then

                '// 課税売上の場合
                If blnKei(intPageNo) = True Then

                    ' slipRowMax (10) is the number of slip rows, 1 to 10. Rows
                    ' whose amount is not numeric are skipped.
                    For I = 1 To slipRowMax
                        If IsNumeric(frmInpDen.uriPage.Controls("uriKin" & I).Text) = True Then

                            lngSoKin1 = lngSoKin1 + CLng(frmInpDen.uriPage.Controls("uriKin" & I).Text)

                            '// 商品コードの指定がある場合
                            If frmInpDen.uriPage.Controls("uriSyCode" & I).Text <> Nothing Then

                                ' The quantity and unit cost Text values are multiplied after
                                ' implicit conversion, then CLng rounds half to even, so 3 times
                                ' 150.5 = 451.5 becomes 452; a non-numeric quantity or cost
                                ' throws.
                                lngTaxKin1 = CLng(frmInpDen.uriPage.Controls("uriSu" & I).Text _
                                               * frmInpDen.uriPage.Controls("uriGenka" & I).Text)

                                ' The row amount less that cost, e.g. 1000 less 452 gives 548, is
                                ' added to the running margin.
                                lngShKin1 = CLng(frmInpDen.uriPage.Controls("uriKin" & I).Text) - lngTaxKin1

                                lngShKin0 = lngShKin0 + lngShKin1

                                lngSoKin0 = lngSoKin0 + lngTaxKin1

                            End If

                        End If

                    Next

                    ' Format "###,##0" groups thousands and shows zero as 0, so 1234567 displays
                    ' as 1,234,567.
                    frmInpDen.uriPage.Controls("uriSkei").Text = Format(lngSoKin1, "###,##0")


                    '// 消費税
                    strTaxHasuu = frmInpDen.txt売上税端数.Text
                    ' zeiKin gets the customer tax notice setting, the tax date, the rounding
                    ' choice from txt売上税端数 and the page; -999999 is the value checked as failure.
                    lngTaxKin = zeiKin(取引先税通知Int, strTaxKan, strTaxHasuu, intPageNo, denDate)            '税通知


                    ' On the failure value the uriZei box keeps its previous text.
                    If lngTaxKin = -999999 Then
                        totalCmp = False
                    Else
                        '消費税額を変更した時に金額を変更するため
                        frmInpDen.uriPage.Controls("uriZei").Text = Format(lngTaxKin, "###,##0")
                    End If

                    '税込売上金額
                    frmInpDen.uriPage.Controls("uriGkei").Text = Format(lngSoKin1 + lngTaxKin, "###,##0")

                    If lngShKin0 <> 0 And lngSoKin1 <> 0 Then
                        lngRitu = CSng((lngShKin0 / lngSoKin1) * 100)
                    Else
                        lngRitu = 0
                    End If

                Else
                    frmInpDen.uriPage.Controls("uriSkei").Text = 0
                    frmInpDen.uriPage.Controls("uriZei").Text = 0
                    frmInpDen.uriPage.Controls("uriGkei").Text = 0
                End If

            Else

                '// 仕入の場合
                If blnKei(intPageNo) = True Then

                    ' The purchase side only sums row amounts; it has no product code or cost
                    ' step.
                    For I = 1 To slipRowMax

                        If IsNumeric(frmInpDen.shiPage.Controls("shiKin" & I).Text) = True Then

                            lngSoKin1 = lngSoKin1 + CLng(frmInpDen.shiPage.Controls("shiKin" & I).Text)

                        End If

                    Next

                    frmInpDen.shiPage.Controls("shiSkei").Text = Format(lngSoKin1, "###,##0")

                    '// 消費税
                    strTaxHasuu = frmInpDen.txt仕入税端数.Text
                    ' Same tax call as for sales, with the rounding choice taken from txt仕入税端数.
                    lngTaxKin = zeiKin(取引先税通知Int, strTaxKan, strTaxHasuu, intPageNo, denDate)            '税通知

                    If lngTaxKin = -999999 Then
                        totalCmp = False
                    Else
                        '消費税額を変更した時に金額を変更するため
                        frmInpDen.shiPage.Controls("shiZei").Text = Format(lngTaxKin, "###,##0")
                    End If

                    '// 税込仕入金額
                    frmInpDen.shiPage.Controls("shiGkei").Text = Format(lngSoKin1 + lngTaxKin, "###,##0")

                Else
                    frmInpDen.shiPage.Controls("shiSkei").Text = 0
                    frmInpDen.shiPage.Controls("shiZei").Text = 0
                    frmInpDen.shiPage.Controls("shiGkei").Text = 0
                End If
            End If

            totalCmp = True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Comb sort over an index array: arrayIndex is rebuilt as 0 to UBound and only its entries are
    ''' swapped, so Target keeps its order and Target(arrayIndex(k)) ascends with k. For
    ''' {"b","a","b"} the result is {1,0,2}. An empty or one-element array finishes after one pass
    ''' that compares nothing.
    ''' </summary>
    Public Function comSortAsc(ByRef Target() As String, ByRef arrayIndex() As Long) As Boolean
        Dim ix As Long
        Dim ie As Long
        Dim blnChange As Boolean
        Dim lngLBound As Long
        Dim lngUBound As Long
        Dim wk As Long

        '            Target                       、対象配列

        Try
            lngLBound = LBound(Target)
            lngUBound = UBound(Target)

            ' ReDim gives arrayIndex UBound+1 slots and discards what it held, which matches
            ' Target's length because VB.NET arrays start at 0.
            ReDim arrayIndex(lngUBound)

            For ix = lngLBound To lngUBound
                arrayIndex(ix) = ix
            Next ix

            ' The gap starts at the span and shrinks by 1.3 each pass, with 9 and 10 raised to 11
            ' and anything below 1 held at 1; with 20 elements the gaps run 14, 11, 8, 6, 4, 3, 2,
            ' 1. Passes continue while the gap exceeds 1 or the last pass swapped, so the gap-1
            ' passes end as a bubble sort.
            ie = lngUBound - lngLBound
            blnChange = True
            Do While ie > 1 Or blnChange
                ie = Int(ie / 1.3)
                If ie = 9 Or ie = 10 Then
                    ie = 11
                ElseIf ie < 1 Then
                    ie = 1
                End If
                blnChange = False
                For ix = lngLBound To lngUBound - ie
                    If Target(arrayIndex(ix)) > Target(arrayIndex(ix + ie)) Then
                        wk = arrayIndex(ix)
                        arrayIndex(ix) = arrayIndex(ix + ie)
                        arrayIndex(ix + ie) = wk
                        blnChange = True
                    ElseIf Target(arrayIndex(ix)) = Target(arrayIndex(ix + ie)) Then
                        If arrayIndex(ix) > arrayIndex(ix + ie) Then

                            wk = arrayIndex(ix)
                            arrayIndex(ix) = arrayIndex(ix + ie)
                            arrayIndex(ix + ie) = wk
                            blnChange = True
                        End If
                    End If
                Next ix
            Loop
            comSortAsc = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same comb sort as comSortAsc on Long keys but descending, so Target(arrayIndex(0)) is the
    ''' largest; ties still come out in ascending original index, e.g. {5,9,5} gives {1,0,2}.
    ''' </summary>
    Public Function comSortDesc(ByVal Target() As Long, ByRef arrayIndex() As Long) As Boolean

        Dim ix As Long
        Dim ie As Long
        Dim blnChange As Boolean
        Dim lngLBound As Long
        Dim lngUBound As Long
        Dim wk As Long

        Try

            lngLBound = LBound(Target)
            lngUBound = UBound(Target)

            ReDim arrayIndex(lngUBound)

            For ix = lngLBound To lngUBound
                arrayIndex(ix) = ix
            Next ix

            ie = lngUBound - lngLBound
            blnChange = True
            Do While ie > 1 Or blnChange
                ie = Int(ie / 1.3)
                If ie = 9 Or ie = 10 Then
                    ie = 11
                ElseIf ie < 1 Then
                    ie = 1
                End If
                blnChange = False
                For ix = lngLBound To lngUBound - ie
                    If Target(arrayIndex(ix)) < Target(arrayIndex(ix + ie)) Then
                        wk = arrayIndex(ix)
                        arrayIndex(ix) = arrayIndex(ix + ie)
                        arrayIndex(ix + ie) = wk
                        blnChange = True
                    ElseIf Target(arrayIndex(ix)) = Target(arrayIndex(ix + ie)) Then
                        If arrayIndex(ix) > arrayIndex(ix + ie) Then

                            wk = arrayIndex(ix)
                            arrayIndex(ix) = arrayIndex(ix + ie)
                            arrayIndex(ix + ie) = wk
                            blnChange = True
                        End If
                    End If
                Next ix
            Loop

            comSortDesc = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '***********************************************************
    '担当者ファイル参照
    '***********************************************************
    '担当者存在チェック
    Public Function 担当者ExistCheck(ByVal strTkCode As String) As Boolean
        Dim strSQL As String

        Try
            strSQL = Nothing
            ' The row passes only if FT10 has the code and its FT10020 value also appears as
            ' FS41010 in FS41, so a code whose FT10020 has no FS41 match counts as absent.
            ' existCheck turns the query result into the return flag.
            strSQL = "select FT10010,FT10020 from FT10 where FT10010 ='" & Replace(strTkCode, "'", "''") & "'"
            strSQL = strSQL & " and FT10020 =(select FS41010 from FS41 where FS41010=FT10020)"
            担当者ExistCheck = FETCHCLS.existCheck(strSQL)
        Catch ex As Exception
            Throw
        End Try
    End Function

    '分類マスタの存在チェック
    '*----------------------------------------------------------------------------------
    '*  分類ExistCheck()
    '*  機能          　：　分類マスタの存在チェックを行う。
    '*
    '*  引数          　：　IN  - strSyCode     - 分類コード
    '*
    '*  戻値          　：　true- 存在する. false - 存在しない
    '*----------------------------------------------------------------------------------
    Public Function 分類ExistCheck(ByVal strSyCode As String) As Boolean
        Dim strSQL As String

        Try

            strSQL = Nothing
            ' The code must exist in FS30 and its FS30020 must match an FS40010 row in FS40;
            ' otherwise existCheck reports it as absent.
            strSQL = "select FS30010,FS30020 from FS30 where FS30010 ='" & Replace(strSyCode, "'", "''") & "'"

            strSQL = strSQL & " and FS30020=(select FS40010 from FS40 where FS40010=FS30020)"

            分類ExistCheck = FETCHCLS.existCheck(strSQL)

        Catch ex As Exception
            Throw
        End Try

    End Function
End Module
