' Builds the per-person data that the frmUriTanto form shows: the summary rows in FS41ArrayList,
' their targets from FS411, and a breakdown list for one selected row. 内訳Set is the entry point
' for the breakdown. It reads the person code from the chosen FS41ArrayList row, then calls
' 担当者内訳データ作成 to refill tanMeiArrayList. Next it loads FS50 detail rows through the SQL from
' tanMeiSQL and passes both lists to 内訳DataSum and then 内訳Edit. tanMokSet adds FS411 target
' amounts into one FS41ArrayList row, and tanUriEdit rebuilds that list with fresh objects.
Imports FC00530.FREQ00530
Imports FC00560.FREQ00560
Imports Artemis.FETCHCLS.Tanto
Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form

    '*********************************************************
    'Name   : tanUriEdit
    '*********************************************************
    Private Function tanUriEdit(ByRef FS41ArrayList As System.Collections.ArrayList) As Boolean
        Dim w_intCnt As Integer = 0
        Dim w_ListDesc As New ArrayList
        Dim w_FS41 As FETCHCLS.Tanto
        Dim w_tanto As FETCHCLS.Tanto

        Try
            If FS41ArrayList.Count = 0 Then
                Return True
            End If

            For w_intCnt = 0 To FS41ArrayList.Count - 1

                w_tanto = New FETCHCLS.Tanto
                w_tanto.tancode = FS41ArrayList(w_intCnt).tanCode()
                w_tanto.tanname = FS41ArrayList(w_intCnt).tanName()
                w_tanto.tanMuri = FS41ArrayList(w_intCnt).tanMuri()
                w_tanto.tanMmuri = FS41ArrayList(w_intCnt).tanMmuri()
                w_tanto.tanMara = FS41ArrayList(w_intCnt).tanMara()
                w_tanto.tanMmara = FS41ArrayList(w_intCnt).tanMmara()
                w_tanto.tanRuri = FS41ArrayList(w_intCnt).tanRuri()
                w_tanto.tanRruri = FS41ArrayList(w_intCnt).tanRrUri()
                w_tanto.tanRara = FS41ArrayList(w_intCnt).tanRara()
                w_tanto.tanRrara = FS41ArrayList(w_intCnt).tanRrAra()
                w_tanto.tanDataCnt = FS41ArrayList(w_intCnt).tanDataCnt()
                w_ListDesc.Add(w_tanto)
            Next

            ' The copies are taken into w_ListDesc first because the list is cleared here before
            ' it is refilled.
            FS41ArrayList.Clear()

            For w_intCnt = 0 To w_ListDesc.Count - 1

                w_FS41 = New FETCHCLS.Tanto
                w_FS41.tancode = w_ListDesc(w_intCnt).tanCode()
                w_FS41.tanname = w_ListDesc(w_intCnt).tanName()
                w_FS41.tanMuri = w_ListDesc(w_intCnt).tanMuri()
                w_FS41.tanMmuri = w_ListDesc(w_intCnt).tanMmuri()
                w_FS41.tanMara = w_ListDesc(w_intCnt).tanMara()
                w_FS41.tanMmara = w_ListDesc(w_intCnt).tanMmara()
                w_FS41.tanRuri = w_ListDesc(w_intCnt).tanRuri()
                w_FS41.tanRruri = w_ListDesc(w_intCnt).tanRruri()
                w_FS41.tanRara = w_ListDesc(w_intCnt).tanRara()
                w_FS41.tanRrara = w_ListDesc(w_intCnt).tanRrara()
                w_FS41.tanDataCnt = w_ListDesc(w_intCnt).tanDataCnt()
                FS41ArrayList.Add(w_FS41)
            Next

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Adds the FS411 target rows for tanCode to the matching FS41ArrayList entry. If fromToEnd
    ''' fails, the error is reported through errProc and True is still returned.
    ''' </summary>
    Private Function tanMokSet(ByVal tanCode As String, ByRef FS41ArrayList As System.Collections.ArrayList) As Boolean
        Dim w_toDate As New COMMONMDL.fromToDate
        Dim w_inDate As String = Nothing
        Dim w_strDate() As String = New String() {}
        Dim w_endDate() As String = New String() {}
        Dim w_sqlStr As String = Nothing
        Dim w_ListFS411 As New ArrayList
        Dim w_intCnt As Integer = 0
        Dim w_intCnt1 As Integer = 0

        Try

            '前回最終月の1日を求める
            If COMMONMDL.fromToEnd(selDate(), w_toDate, False) Then
                ' When FC00280Z is "31" the range start is used as is; otherwise it is moved one
                ' month later with DateAdd. Only the second field of each date, split on sMark, is
                ' compared below.
                If COMMONMDL.FC00280Z = "31" Then
                    w_strDate = Split(w_toDate.startDay, COMMONMDL.sMark)
                    w_endDate = Split(w_toDate.endDay, COMMONMDL.sMark)
                Else
                    w_inDate = DateAdd("m", 1, w_toDate.startDay)
                    w_strDate = Split(w_inDate, COMMONMDL.sMark)
                    w_endDate = Split(w_toDate.endDay, COMMONMDL.sMark)
                End If
                ' Single quotes in tanCode are doubled, so a code such as O'K becomes O''K inside
                ' the literal.
                w_sqlStr = "select * from FS411 where FS411010 = '" + Replace(tanCode, "'", "''") + "'"
                If FETCHCLS.fetchFS411(w_sqlStr, w_ListFS411) Then
                    ' Counts the entries before the first one whose tancode equals tanCode; that
                    ' count becomes the index of the row that is updated.
                    For w_intCnt = 0 To FS41ArrayList.Count - 1
                        If FS41ArrayList(w_intCnt).tancode = tanCode Then
                            Exit For
                        End If
                        w_intCnt1 += 1
                    Next

                    For w_intCnt = 0 To w_ListFS411.Count - 1
                        ' The fields are compared as strings. When the end field is not below the
                        ' start field, a row counts only if FS411030R lies between them. Otherwise
                        ' the range wraps: with start "10" and end "03", rows "11" and "02" count
                        ' but "05" does not.
                        If w_endDate(1) >= w_strDate(1) Then
                            If w_ListFS411(w_intCnt).FS411030R >= w_strDate(1) And w_ListFS411(w_intCnt).FS411030R <= w_endDate(1) Then
                                ' Only the row equal to the end field sets the current-period
                                ' targets, so a later matching row overwrites an earlier one.
                                ' Every row that counts is also added into the running totals.
                                If w_ListFS411(w_intCnt).FS411030R = w_endDate(1) Then  '当月の売買目標を移送
                                    FS41ArrayList(w_intCnt1).tanMmUri = w_ListFS411(w_intCnt).FS411040R()
                                    FS41ArrayList(w_intCnt1).tanMMara = w_ListFS411(w_intCnt).FS411050R()
                                End If
                                '累計のみ加算
                                FS41ArrayList(w_intCnt1).tanRrUri += w_ListFS411(w_intCnt).FS411040R()
                                FS41ArrayList(w_intCnt1).tanRrAra += w_ListFS411(w_intCnt).FS411050R()
                            End If
                        ElseIf w_ListFS411(w_intCnt).FS411030R >= w_strDate(1) Or w_ListFS411(w_intCnt).FS411030R <= w_endDate(1) Then
                            If w_ListFS411(w_intCnt).FS411030R = w_endDate(1) Then  '当月の売買目標を移送
                                FS41ArrayList(w_intCnt1).tanMmUri = w_ListFS411(w_intCnt).FS411040R()
                                FS41ArrayList(w_intCnt1).tanMMara = w_ListFS411(w_intCnt).FS411050R()
                            End If
                            '累計のみ加算
                            FS41ArrayList(w_intCnt1).tanRrUri += w_ListFS411(w_intCnt).FS411040R()
                            FS41ArrayList(w_intCnt1).tanRrAra += w_ListFS411(w_intCnt).FS411050R()
                        End If
                    Next
                End If
            Else
                COMMONMDL.errProc("frmUriTanto-tanMokSet", "目標日付取得に失敗しました。")
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds the FS50 detail query for the date range, ordered by FS50080 so rows for one code
    ''' come together. Because VB compares a string with Nothing as if it were empty, an empty
    ''' strCode also leaves out the code filter.
    ''' </summary>
    Private Function tanMeiSQL(ByRef ftoDate As COMMONMDL.fromToDate, Optional ByVal strCode As String = Nothing) As String
        Dim w_ret As String = Nothing
        Try

            w_ret = "select * from FS50 where FS50010 = '1'"
            '仮受は含まない。
            w_ret = w_ret + " and FS50060 <>" + CStr(99)
            '開始日--------------------------------------------------------
            w_ret = w_ret + " and FS50040 between '" + ftoDate.startDay + "'"
            ' The start and end days are inserted without quote doubling, unlike strCode.
            w_ret = w_ret + " and '" + ftoDate.endDay + "'"
            If strCode <> Nothing Then
                w_ret = w_ret + " and FS50080 = '" + Replace(Trim(strCode), "'", "''") + "'"
            End If
            w_ret = w_ret & " and FS50120 <> 'zeicode'"
            w_ret = w_ret & " order by FS50080"

            Return w_ret
        Catch ex As Exception
            Throw
        End Try
    End Function

    '*********************************************************
    'Name   : 内訳Set
    '*********************************************************
    Private Function 内訳Set(Optional ByVal intArrayIndex As Integer = -1) As Boolean
        Dim w_ret As Boolean
        Dim w_DateRange As New COMMONMDL.fromToDate
        Dim w_meiIndex As Integer
        Dim w_listItem As ListViewItem
        Dim w_intCnt As Integer = 0
        w_meiIndex = 0
        Dim w_tanCode As String = Nothing

        Try
            w_ret = COMMONMDL.fromToEnd(selDate(), w_DateRange, False)
            If w_ret = False Then
                COMMONMDL.errProc("frmUriTanto-内訳Set", "日付範囲の取得に失敗しました。")
            Else
                If intArrayIndex = -1 Then
                    ' Tab index 1 reads tk_header and any other tab reads sy_header; Item(0)
                    ' assumes at least one item is selected.
                    If tanPage.SelectedIndex = 1 Then
                        w_listItem = tk_header.SelectedItems.Item(0)
                    Else
                        w_listItem = sy_header.SelectedItems.Item(0)
                    End If
                    w_meiIndex = w_listItem.Index
                Else
                    w_meiIndex = intArrayIndex
                End If
                '担当者内訳データ作成
                w_ret = 担当者内訳データ作成(FS41ArrayList(w_meiIndex).tanCode, tanMeiArrayList)
                w_tanCode = FS41ArrayList(w_meiIndex).tanCode
                If w_ret AndAlso FETCHCLS.fetchMei(tanMeiSQL(w_DateRange, w_tanCode), FS50ArrayList) Then
                    If 内訳DataSum(tanMeiArrayList, FS50ArrayList) Then
                        If 内訳Edit(tanMeiArrayList) = False Then
                            COMMONMDL.errProc("frmUriTanto-内訳Set", "売上内訳データ再編成に失敗しました")
                        End If
                    Else
                        COMMONMDL.errProc("frmUriTanto-内訳Set", "売上内訳データ集計に失敗しました")
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '*********************************************************
    'Name   : 担当者内訳データ作成
    'Action : 顧客単位複数行の内訳データを１行にまとめる
    '*********************************************************
    Private Function 担当者内訳データ作成(ByVal strTanCode As String, ByRef tanMeiArrayList As System.Collections.ArrayList) As Boolean
        Dim w_intCnt As Long = 0
        Dim w_tanKey As String = Nothing
        Dim w_tanCode() As String = New String(1) {}
        Dim w_mei As FETCHCLS.tanMei = Nothing
        Dim w_ListDesc As New ArrayList
        Dim w_tanto As FETCHCLS.tanMei = Nothing

        Try
            If FETCHCLS.担当者内訳Set(担当者内訳SQL(strTanCode), tanPage.SelectedIndex, tanMeiArrayList) Then
                For w_intCnt = 0 To tanMeiArrayList.Count - 1
                    ' The first row seeds the current key; after that, a new entry is written only
                    ' when the key changes, carrying the codes of the run that just ended.
                    If w_tanKey = Nothing Then
                        w_tanKey = tanMeiArrayList(w_intCnt).tanMCode
                        w_tanCode(0) = tanMeiArrayList(w_intCnt).tanMtanCode
                        w_tanCode(1) = tanMeiArrayList(w_intCnt).tanMCode
                    Else
                        If w_tanKey <> tanMeiArrayList(w_intCnt).tanMCode Then
                            w_mei = New FETCHCLS.tanMei
                            w_mei.tanMtanCode = w_tanCode(0)
                            w_mei.tanMCode = w_tanCode(1)
                            w_ListDesc.Add(w_mei)
                            w_tanKey = tanMeiArrayList(w_intCnt).tanMCode
                            w_tanCode(0) = tanMeiArrayList(w_intCnt).tanMtanCode
                            w_tanCode(1) = tanMeiArrayList(w_intCnt).tanMCode
                        End If
                    End If
                Next
                ' The last run never meets a key change inside the loop, so it is written here
                ' after the loop.
                w_mei = New FETCHCLS.tanMei
                w_mei.tanMtanCode = w_tanCode(0)
                w_mei.tanMCode = w_tanCode(1)
                w_ListDesc.Add(w_mei)

                '保持配列を複写
                tanMeiArrayList.Clear()

                For w_intCnt = 0 To w_ListDesc.Count - 1

                    w_tanto = New FETCHCLS.tanMei
                    w_tanto.tanMtanCode = w_ListDesc(w_intCnt).tanMtanCode()
                    w_tanto.tanMCode = w_ListDesc(w_intCnt).tanMCode()
                    tanMeiArrayList.Add(w_tanto)
                Next
            Else
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
