' Builds purchase summary lists for display. A list of codes and names is loaded into an
' ArrayList, FS50 amounts for a date range are added onto it, and then it is compacted. NpShiSyu
' pairs the FS10 list with NpShiSum, which matches on FS50070R, and with viewShiEdit. NpSyShiSyu
' pairs the FS30 list with npSyShiSum, which matches on FS50120R, and with viewSyShiEdit. Each
' step changes the same ArrayList in place, so the list must be loaded before summing and summed
' before editing; a False from any step stops the chain, and exceptions are rethrown.
Partial Public Class frmNpShiire
    Inherits System.Windows.Forms.Form

    '仕入明細取得(諸口全項目)
    Private Function NpShiSyu(ByRef npView As ArrayList) As Boolean

        Dim sql As String = Nothing
        Dim w_cnt As Long = 0

        Try

            ' The list is cleared first so a reused list never carries rows or sums from an
            ' earlier run into fetchNpSet.
            npView.Clear()

            sql = "select" & _
                  " FS10010 as Code," & _
                  "FS10060 as Name" & _
                  " from FS10 order by FS10010"

            ' The loaded rows fix which codes appear and in what order; FS50 rows whose code is
            ' not among them are ignored by the summing step.
            If Not fetchNpSet(sql, npView) Then
                NpShiSyu = False
                Exit Function
            End If

            If Not NpShiSum(npView) Then
                NpShiSyu = False
                Exit Function
            End If

            ' Only an edit failure is reported through errProc; fetch and sum failures return
            ' False without a message.
            If Not viewShiEdit(npView) Then
                errProc("frmNpShiire-NpShiSyu", "データ編集に失敗しました。")
                NpShiSyu = False
                Exit Function
            End If

            NpShiSyu = True
            Exit Function

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Adds amounts the same way as NpShiSum, except that FS50 rows are matched to the list by
    ''' FS50120R instead of FS50070R. It returns False if fromToSet or fetchMei fails, and the list
    ''' then keeps whatever amounts it already had.
    ''' </summary>
    Private Function npSyShiSum(ByRef npView As ArrayList) As Boolean

        Dim fd As fromToDate
        Dim sql As String = Nothing
        Dim mei As New ArrayList
        Dim toSeisan As New ArrayList
        Dim sIdx As Long = 0
        Dim w_cnt As Long = 0
        Dim w_bRet As Boolean
        Dim w_sDate As String = Nothing


        Try

            w_sDate = selDate()

            ' fd supplies the start of the range; if it cannot be built, Exit Function leaves the
            ' result at its default False.
            If Not fromToSet(w_sDate, fd) Then

                Exit Function

            End If

            ' Selects FS50 rows with FS50010 = '3' dated from fd.startDay through the selected
            ' date, excluding FS50060 = 99 and FS50260 = '*'. The date strings are written
            ' directly into the SQL text.
            sql = "select * from FS50"
            sql = sql & " where FS50010 = '3'"   '請求
            sql = sql & " and FS50040 between '" & fd.startDay & "'"
            sql = sql & " and '" & w_sDate & "'"
            sql = sql & " and FS50060 <> " & 99
            sql = sql & " and FS50120 <> 'zeicode'"
            sql = sql & " and FS50260 <> '*'"

            w_bRet = fetchMei(sql, mei)

            If w_bRet Then
                '突合用(収益配列)コード
                For w_cnt = 0 To npView.Count - 1
                    ' toSeisan mirrors the list's codes by position, so an IndexOf result is also
                    ' the index of the row to update; with duplicate codes only the first such row
                    ' receives amounts.
                    toSeisan.Add(npView.Item(w_cnt).viewCode)
                Next w_cnt
                'データセット
                For sIdx = 0 To mei.Count - 1
                    '突合
                    w_cnt = toSeisan.IndexOf(mei.Item(sIdx).FS50120R)
                    If w_cnt <> -1 Then
                        ' An FS50020R of "1" adds the amounts, and any other value subtracts them.
                        ' The period fields viewmKin and viewmAra take every fetched row, while
                        ' the day fields viewdKin and viewdAra take only rows whose FS50040R
                        ' equals the selected date. Example: 1000 on the selected date with "1"
                        ' and 300 on an earlier day with "2" give viewdKin 1000 and viewmKin 700.
                        If mei.Item(sIdx).FS50020R = "1" Then
                            '赤は減算(黒) 
                            If w_sDate = mei.Item(sIdx).FS50040R Then
                                npView.Item(w_cnt).viewdKin = npView.Item(w_cnt).viewdKin + mei.Item(sIdx).FS50200R
                                npView.Item(w_cnt).viewdAra = npView.Item(w_cnt).viewdAra + mei.Item(sIdx).FS50220R
                            End If
                            npView.Item(w_cnt).viewmKin = npView.Item(w_cnt).viewmKin + mei.Item(sIdx).FS50200R
                            npView.Item(w_cnt).viewmAra = npView.Item(w_cnt).viewmAra + mei.Item(sIdx).FS50220R
                        Else
                            If w_sDate = mei.Item(sIdx).FS50040R Then
                                npView.Item(w_cnt).viewdKin = npView.Item(w_cnt).viewdKin - mei.Item(sIdx).FS50200R
                                npView.Item(w_cnt).viewdAra = npView.Item(w_cnt).viewdAra - mei.Item(sIdx).FS50220R
                            End If
                            npView.Item(w_cnt).viewmKin = npView.Item(w_cnt).viewmKin - mei.Item(sIdx).FS50200R
                            npView.Item(w_cnt).viewmAra = npView.Item(w_cnt).viewmAra - mei.Item(sIdx).FS50220R
                        End If
                    End If

                Next sIdx

            End If

            ' Returns fetchMei's result; when it fails, no amounts are added.
            npSyShiSum = w_bRet

            Exit Function

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Keeps only rows whose period amount viewmKin is nonzero, copies them back into npList in
    ''' their original order, and appends one total row. Example: viewmKin values 500, 0 and -200
    ''' leave two rows plus a total row with viewmKin 300.
    ''' </summary>
    Private Function viewShiEdit(ByRef npList As ArrayList) As Boolean

        Dim cnt As Integer = 0
        Dim edView As New ArrayList
        Dim item As NpView
        Dim lnHKin As Long = 0   'H21.04.15 合計行とりあえず
        Dim lnHAra As Long = 0   'H21.04.15 合計行とりあえず
        Dim lnMKin As Long = 0   'H21.04.15 合計行とりあえず
        Dim lnMAra As Long = 0   'H21.04.15 合計行とりあえず

        Try


            ' An empty list returns True without a total row, so the caller gets an empty list
            ' rather than a lone zero total.
            If npList.Count = 0 Then

                'データがない時はそのまま帰る(正常)

                viewShiEdit = True
                Exit Function

            Else

                'データ件数が有ればデータの有る行をセットして行く

                For cnt = 0 To npList.Count - 1
                    '0のときは詰める
                    If npList.Item(cnt).viewmKin <> 0 Then
                        item = New NpView()
                        item.viewCode = npList.Item(cnt).viewCode
                        item.viewName = npList.Item(cnt).viewName
                        item.viewdKin = npList.Item(cnt).viewdKin
                        item.viewdAra = npList.Item(cnt).viewdAra
                        item.viewmKin = npList.Item(cnt).viewmKin
                        item.viewmAra = npList.Item(cnt).viewmAra
                        ' Totals are summed in Long variables over kept rows only, so a dropped
                        ' row's day amounts are left out of the totals too.
                        lnHKin = lnHKin + npList.Item(cnt).viewdKin
                        lnHAra = lnHAra + npList.Item(cnt).viewdAra
                        lnMKin = lnMKin + npList.Item(cnt).viewmKin
                        lnMAra = lnMAra + npList.Item(cnt).viewmAra
                        edView.Add(item)
                    End If
                Next cnt

                ' npList is cleared only after edView holds copies, because the loop above reads
                ' the filtered rows from npList.
                npList.Clear()

                'データセット
                For cnt = 0 To edView.Count - 1
                    item = New NpView()
                    item.viewCode = edView.Item(cnt).viewCode
                    item.viewName = edView.Item(cnt).viewName
                    item.viewdKin = edView.Item(cnt).viewdKin
                    item.viewdAra = edView.Item(cnt).viewdAra
                    item.viewmKin = edView.Item(cnt).viewmKin
                    item.viewmAra = edView.Item(cnt).viewmAra
                    npList.Add(item)
                Next

                '合計行をセット(無条件)
                item = New NpView()
                ' The total row has no code, so a lookup by viewCode will not match it; it is the
                ' last element whenever the list was not empty.
                item.viewCode = Nothing
                item.viewName = "◆◇　合計　◇◆"
                item.viewdKin = lnHKin
                item.viewdAra = lnHAra
                item.viewmKin = lnMKin
                item.viewmAra = lnMAra
                npList.Add(item)

            End If

            viewShiEdit = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '仕入品目合計------印刷無し、合計金額set
    Private Function NpSyShiSyu(ByRef npView As ArrayList) As Boolean

        Dim sql As String = Nothing
        Dim w_cnt As Long = 0

        Try
            npView.Clear()

            ' Loads codes and names from FS30 instead of FS10; these become the rows that
            ' npSyShiSum matches against FS50120R.
            sql = "select" & _
                  " FS30010 as Code," & _
                  "FS30030 as Name" & _
                  " from FS30 order by FS30010"

            If Not fetchNpSet(sql, npView) Then  '品目Codeと品目名称を取得
                NpSyShiSyu = False
                Exit Function
            End If

            If Not npSyShiSum(npView) Then
                NpSyShiSyu = False
                Exit Function
            End If

            ' The summing step adds no rows, so this branch is taken only when the FS30 query
            ' returned none; the result is then False with no message.
            If npView.Count = 0 Then
                '0の時は何も表示しない
                NpSyShiSyu = False
                Exit Function
            End If


            ' A False result from viewSyShiEdit is reported through errProc before returning
            ' False.
            If Not viewSyShiEdit(npView) Then
                errProc("frmNpShiire-NpSyShiSyu", "データ編集に失敗しました。")
                NpSyShiSyu = False
                Exit Function

            End If

            NpSyShiSyu = True
            Exit Function


        Catch ex As Exception
            Throw
        End Try

    End Function


    '売上順と一緒
    Private Function NpShiSum(ByRef npView As ArrayList) As Boolean

        ' Adds FS50 amounts onto the npView rows matched by FS50070R, using the same query and
        ' sign rules as npSyShiSum. It never changes the row count and alters only the four amount
        ' fields.
        Dim fd As fromToDate
        Dim sql As String = Nothing
        Dim mei As New ArrayList
        Dim toSeisan As New ArrayList
        Dim sIdx As Long = 0
        Dim w_cnt As Long = 0
        Dim w_bRet As Boolean
        Dim w_sDate As String = Nothing


        Try

            w_sDate = selDate()

            If Not fromToSet(w_sDate, fd) Then

                Exit Function

            End If

            sql = "select * from FS50"
            sql = sql & " where FS50010 = '3'"   '請求
            sql = sql & " and FS50040 between '" & fd.startDay & "'"
            sql = sql & " and '" & w_sDate & "'"
            sql = sql & " and FS50060 <> " & 99
            sql = sql & " and FS50120 <> 'zeicode'"
            sql = sql & " and FS50260 <> '*'"

            w_bRet = fetchMei(sql, mei)

            If w_bRet Then
                '突合用(収益配列)コード
                For w_cnt = 0 To npView.Count - 1
                    toSeisan.Add(npView.Item(w_cnt).viewCode)
                Next w_cnt
                'データセット
                For sIdx = 0 To mei.Count - 1
                    '突合
                    w_cnt = toSeisan.IndexOf(mei.Item(sIdx).FS50070R)
                    ' FS50 rows whose FS50070R matches no code in the list are skipped and count
                    ' toward no total.
                    If w_cnt <> -1 Then
                        If mei.Item(sIdx).FS50020R = "1" Then
                            '赤は減算(黒) 
                            If w_sDate = mei.Item(sIdx).FS50040R Then
                                npView.Item(w_cnt).viewdKin = npView.Item(w_cnt).viewdKin + mei.Item(sIdx).FS50200R
                                npView.Item(w_cnt).viewdAra = npView.Item(w_cnt).viewdAra + mei.Item(sIdx).FS50220R
                            End If
                            npView.Item(w_cnt).viewmKin = npView.Item(w_cnt).viewmKin + mei.Item(sIdx).FS50200R
                            npView.Item(w_cnt).viewmAra = npView.Item(w_cnt).viewmAra + mei.Item(sIdx).FS50220R
                        Else
                            If w_sDate = mei.Item(sIdx).FS50040R Then
                                npView.Item(w_cnt).viewdKin = npView.Item(w_cnt).viewdKin - mei.Item(sIdx).FS50200R
                                npView.Item(w_cnt).viewdAra = npView.Item(w_cnt).viewdAra - mei.Item(sIdx).FS50220R
                            End If
                            npView.Item(w_cnt).viewmKin = npView.Item(w_cnt).viewmKin - mei.Item(sIdx).FS50200R
                            npView.Item(w_cnt).viewmAra = npView.Item(w_cnt).viewmAra - mei.Item(sIdx).FS50220R
                        End If
                    End If
                Next sIdx

            End If

            NpShiSum = w_bRet

            Exit Function

        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
