' Totals sales per person in charge from journal records for the selected date period, reorders
' those people by amount, and builds the query behind one person's breakdown. 内訳DataSum adds each
' record's amounts into the matching entry of the people list. 内訳Edit then sorts the form's
' tanMeiArrayList by its tanMRuri total, largest first, and appends a grand-total entry. Both
' 内訳DataSum and 担当者内訳SQL read Me.selDate for the period. Both also read Me.tanPage.SelectedIndex:
' index 1 matches records on FS50070, any other index on FS50120.
Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form

    '担当者マスター退避用
    '仕訳ファイル退避用
    'FS41ファイル退避用

    Private Function 内訳DataSum(ByRef tanMeiArrayList As ArrayList, _
                                ByRef FS50ArrayList As ArrayList) As Boolean

        ' Holds the period that COMMONMDL.fromToSet fills; its startDay and endDay bound the
        ' in-period totals below.
        Dim fromToDateBuf As COMMONMDL.fromToDate = New COMMONMDL.fromToDate
        Dim wkFS50020R As String = Nothing
        Dim wkIndex As Long
        ' Holds the codes in the same order as tanMeiArrayList, so an index found here is also the
        ' index of the entry to update.
        Dim tanMeiCodeSt As ArrayList = New ArrayList
        Try
            'パラメータ設定のTopページより日付取得
            If COMMONMDL.fromToSet(Me.selDate, fromToDateBuf) Then

                '担当者1ページ目の場合
                'tanMeiCodeStの添字、つまり担当コードSt値を取得
                For counter As Long = 0 To tanMeiArrayList.Count - 1
                    ' Elements are reached late-bound, so each tanMeiArrayList item only needs a
                    ' tanMCode member.
                    tanMeiCodeSt.Add(tanMeiArrayList(counter).tanMCode)
                Next

                For counter As Long = 0 To FS50ArrayList.Count - 1
                    If Me.tanPage.SelectedIndex = 1 Then '担当者1ページ目処理
                        ' ArrayList.IndexOf compares with Equals, so a code matches only when its
                        ' type and its value are the same as the stored tanMCode; the first equal
                        ' code wins if there are duplicates.
                        wkIndex = tanMeiCodeSt.IndexOf(FS50ArrayList(counter).FS50070R)
                    Else   '担当者2ページ目処理
                        wkIndex = tanMeiCodeSt.IndexOf(FS50ArrayList(counter).FS50120R)
                    End If
                    ' Records whose code matches no person are skipped and change no total.
                    If wkIndex <> -1 Then
                        ' An FS50020R of "1" adds the amounts and any other value subtracts them.
                        ' Example: FS50200R=1000 and FS50220R=300 with FS50040R inside the period
                        ' add 1000 to tanMMuri and tanMRuri, and 300 to tanMMara and tanMRara.
                        Select Case FS50ArrayList(counter).FS50020R
                            Case "1"
                                If FS50ArrayList(counter).FS50040R >= fromToDateBuf.startDay And _
                                   FS50ArrayList(counter).FS50040R <= fromToDateBuf.endDay Then

                                    'BPD:データディクショナリ
                                    'CD:データベース
                                    'FS41:仕訳内訳ファイル
                                    'FS42:伝票付随情報ファイル
                                    'FS50:仕訳ファイル

                                    '＊集計にて、日付が「日付範囲」以内の場合
                                    '[FS50] - [FS50200R] ＊FS50:FS50200(金額)
                                    '+ [BPD] - [CD] - [FS41.FS41030R] ＊BPD:CD:FS41030(借方金額)
                                    '+ [BPD] - [CD] - [FS41.FS41040R] ＊BPD:CD:FS41040(貸方金額)
                                    '+ [BPD] - [CD] - [FS42.FS42040R] ＊BPD:CD:FS42040(消費税B消費税：課税取引残高非按分)
                                    '+ [BPD] - [CD] - [FS42.FS42050R] ＊BPD:CD:FS42050(消費税B消費税：課税取引残高按分対象額)
                                    '+ [BPD] - [CD] - [FS42.FS42080R] ＊BPD:CD:FS42080(消費税A消費税：課税取引残高非按分対象額)
                                    '+ [BPD] - [CD] - [FS42.FS42090R]   ＊BPD:CD:FS42090(消費税A消費税：課税取引残高按分対象額)
                                    '売上計上で伝票入力した場合には、FS42040R、FS42050R、FS42080R、FS42090Rは内部で自動設定する
                                    '○[BPD] - [CD] - [FS50.FS50200R]  ＊BPD:CD:FS50:FS50200(金額)
                                    'FS41とFS42のレコードとかあるよりも、FS50のFS50200Rに必要な数字(売上額と消費税額の合計)を持っているのでそれを取得しに行く
                                    '+[FS50] - [FS50200R]   ＊FS50:FS50200(金額)
                                    tanMeiArrayList(wkIndex).tanMMuri +=
                                    FS50ArrayList(counter).FS50200R
                                    tanMeiArrayList(wkIndex).tanMMara +=
                                    FS50ArrayList(counter).FS50220R
                                End If
                                ' The tanMRuri and tanMRara totals take every matched record,
                                ' whatever its date; only the tanMMuri and tanMMara totals are
                                ' limited to the period.
                                tanMeiArrayList(wkIndex).tanMRuri +=
                                FS50ArrayList(counter).FS50200R
                                tanMeiArrayList(wkIndex).tanMRara +=
                                FS50ArrayList(counter).FS50220R
                            ' Example: a record with FS50020R="2", FS50200R=1000 and a date
                            ' outside the period lowers only tanMRuri by 1000 and tanMRara by
                            ' FS50220R.
                            Case Else
                                If FS50ArrayList(counter).FS50040R >= fromToDateBuf.startDay And _
                                   FS50ArrayList(counter).FS50040R <= fromToDateBuf.endDay Then
                                    '＊集計にて、日付が「日付範囲」以内の場合
                                    tanMeiArrayList(wkIndex).tanMMuri -=
                                    FS50ArrayList(counter).FS50200R
                                    tanMeiArrayList(wkIndex).tanMMara -=
                                    FS50ArrayList(counter).FS50220R
                                End If
                                tanMeiArrayList(wkIndex).tanMRuri -=
                                FS50ArrayList(counter).FS50200R
                                tanMeiArrayList(wkIndex).tanMRara -=
                                FS50ArrayList(counter).FS50220R
                        End Select
                    End If
                Next
            Else
                ' On this path no totals are changed, and the error is reported only through
                ' errProc.
                COMMONMDL.errProc("frmUriSyohin-内訳DataSum", "集計日付範囲取得に失敗しました")
            End If
            ' Returns True whether or not the period was found, so callers cannot tell the two
            ' cases apart from the result.
            Return True 'ファンクション終了
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function 内訳Edit(ByRef FS41ArrayList As ArrayList) As Boolean

        Dim ascSort As Long() = {}          'バブルソート前
        Dim descSort As Long() = {}         'バブルソート後
        Dim tanMeiArrayListBuf As ArrayList = New ArrayList
        Dim counter1 As Integer = 0
        Dim counter2 As Integer = 0
        Dim parsonResult As Long = 0
        Dim productResult As Long = 0
        Dim resultDebt As Long = 0
        Dim resultCredt As Long = 0
        Dim tanMeiBuf As FETCHCLS.tanMei
        Dim tanMeiBufTotal As FETCHCLS.tanMei

        Try
            '担当者情報を売上額降順で並び換え
            For counter1 = 0 To tanMeiArrayList.Count - 1
                ' Grows the array by one slot per person, keeping earlier values, so that slot i
                ' holds the tanMRuri of entry i.
                ReDim Preserve ascSort(counter1)
                ascSort(counter1) = tanMeiArrayList(counter1).tanMRuri
            Next
            'バブルソート
            If COMMONMDL.comSortDesc(ascSort, descSort) = False Then
                ' If the sort fails, the method returns before tanMeiArrayList is touched, so the
                ' list keeps its earlier order.
                Return False
            End If

            For counter1 = 0 To tanMeiArrayList.Count - 1
                tanMeiBuf = New FETCHCLS.tanMei

                ' Each descSort value is used as an index into tanMeiArrayList. Example: tanMRuri
                ' values 500, 900 and 200 give the order 900, 500, 200.
                tanMeiBuf.tanMtanCode = tanMeiArrayList(descSort(counter1)).tanMtanCode
                tanMeiBuf.tanMCode = tanMeiArrayList(descSort(counter1)).tanMCode
                tanMeiBuf.tanMMuri = tanMeiArrayList(descSort(counter1)).tanMMuri
                tanMeiBuf.tanMMara = tanMeiArrayList(descSort(counter1)).tanMMara
                tanMeiBuf.tanMRuri = tanMeiArrayList(descSort(counter1)).tanMRuri
                tanMeiBuf.tanMRara = tanMeiArrayList(descSort(counter1)).tanMRara

                tanMeiArrayListBuf.Add(tanMeiBuf)
            Next

            ' The list is cleared only after the reordered copies are fully built in
            ' tanMeiArrayListBuf, so no entry is lost.
            tanMeiArrayList.Clear()

            For counter1 = 0 To tanMeiArrayListBuf.Count - 1
                tanMeiBuf = New FETCHCLS.tanMei
                tanMeiBuf.tanMtanCode = tanMeiArrayListBuf(counter1).tanMtanCode
                tanMeiBuf.tanMCode = tanMeiArrayListBuf(counter1).tanMCode
                tanMeiBuf.tanMMuri = tanMeiArrayListBuf(counter1).tanMMuri
                tanMeiBuf.tanMMara = tanMeiArrayListBuf(counter1).tanMMara
                tanMeiBuf.tanMRuri = tanMeiArrayListBuf(counter1).tanMRuri
                tanMeiBuf.tanMRara = tanMeiArrayListBuf(counter1).tanMRara

                ' Sums each of the four amounts over all people as Long values, for the total
                ' entry.
                parsonResult += tanMeiArrayListBuf(counter1).tanMMuri
                productResult += tanMeiArrayListBuf(counter1).tanMMara
                resultDebt += tanMeiArrayListBuf(counter1).tanMRuri
                resultCredt += tanMeiArrayListBuf(counter1).tanMRara

                tanMeiArrayList.Add(tanMeiBuf)
            Next
            ' The total entry leaves tanMtanCode and tanMCode unset and is always the last
            ' element. In the example above its tanMRuri is 1600.
            tanMeiBufTotal = New FETCHCLS.tanMei
            tanMeiBufTotal.tanMMuri = parsonResult
            tanMeiBufTotal.tanMMara = productResult
            tanMeiBufTotal.tanMRuri = resultDebt
            tanMeiBufTotal.tanMRara = resultCredt
            tanMeiArrayList.Add(tanMeiBufTotal)
            Return True 'ファンクション終了
        Catch ex As Exception
            Throw
        End Try
    End Function


    Private Function 担当者内訳SQL(ByVal strTanCode As String) As String
        Dim fromToDateBuf As COMMONMDL.fromToDate = New COMMONMDL.fromToDate
        Dim strQuery As String = Nothing
        Try
            ' Takes the period from COMMONMDL.fromToEnd with False as its third argument, unlike
            ' the fromToSet call that 内訳DataSum uses.
            If COMMONMDL.fromToEnd(Me.selDate, fromToDateBuf, False) = True Then
                strQuery = "select FS50010,"
                strQuery = strQuery & "FS50040,"
                strQuery = strQuery & "FS50060,"
                strQuery = strQuery & "FS50070,"
                strQuery = strQuery & "FS50080,"
                strQuery = strQuery & "FS50120 from FS50"
                strQuery = strQuery & " where FS50010 = '1'"
                strQuery = strQuery & " and FS50060 <> " & 99
                ' Doubles any single quote in the code, so the value stays inside its SQL string
                ' literal.
                strQuery = strQuery & " and FS50080 = '" & Replace(strTanCode, "'", "''") & "'"
                ' The period bounds go into the text as quoted strings, so FS50040 is compared in
                ' whatever form startDay and endDay take.
                strQuery = strQuery & " and FS50040 between '" & fromToDateBuf.startDay & "'"
                strQuery = strQuery & " and '" & fromToDateBuf.endDay & "'"
                strQuery = strQuery & " and FS50120 <> 'zeicode'"
                ' Sorts by FS50080 first, then by the same code column that 内訳DataSum uses to
                ' match people on the current page.
                strQuery = strQuery & " order by FS50080,"

                If Me.tanPage.SelectedIndex = 1 Then
                    strQuery = strQuery & "FS50070"
                Else
                    strQuery = strQuery & "FS50120"
                End If

            Else
                COMMONMDL.errProc("frmUriTanto-担当者内訳SQL", "日付範囲取得に失敗しました")
                ' Returns Nothing when no period is found, so callers must check for it before
                ' running the query.
                Return Nothing
            End If
            Return strQuery
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
