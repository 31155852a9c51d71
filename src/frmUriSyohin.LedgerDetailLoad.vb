' Builds the per-item detail list for the customer or product selected on the active tab. xyLafSet
' loads the matching FT47 rows and the FS50 detail records for a date range, then has them
' totalled and re-edited. sy_meisai_DispFunc calls it first and then renders the FT47 rows into
' the sy_meisai list view, with names looked up from FT10. xyLafTkSum is the totalling step for
' tab 1. The form fields FT47ArrayList and FS50ArrayList carry the data between these steps, and
' uriSyPage.SelectedIndex = 1 picks the tk path in both loading and totalling.
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

    '品名別明細記録用コレクション配列


    ''明細表示欄表示処理
    Private Function sy_meisai_DispFunc() As Boolean
        ' Refreshes FT47ArrayList through xyLafSet, then rebuilds sy_meisai from it; True is
        ' returned whenever the method finishes, and any exception, including one from xyLafSet,
        ' is rethrown.
        Dim i As Long = 0
        Dim wkIndex As Integer = 0
        Dim wkStr As String = Nothing
        Dim FT10Array As New ArrayList
        Dim FT10IndexArray As New ArrayList
        Dim FT10Index As Long = 0
        Dim lvi As ListViewItem

        Try
            If xyLafSet() Then
                ' FT10010R keys are copied into FT10IndexArray in the same order as FT10Array, so
                ' a position found in the key list is also the position of the full record.
                wkStr = "select * from FT10 order by FT10010"
                If FETCHCLS.fetchFT10(wkStr, FT10Array) Then
                    For i = 0 To FT10Array.Count - 1
                        FT10IndexArray.Add(FT10Array(i).FT10010R)
                    Next
                End If

                ' When FT47ArrayList is empty the list view is neither cleared nor resized, so its
                ' previous rows stay shown.
                If FT47ArrayList.Count <> 0 Then
                    With sy_meisai
                        .Items.Clear()
                        For wkIndex = 0 To FT47ArrayList.Count - 1
                            lvi = New ListViewItem
                            lvi.Text = FT47ArrayList(wkIndex).xySyCode

                            ' IndexOf compares by equality and returns the first match; a row
                            ' whose xyCode has no FT10 key gets -1 and is labelled as the total
                            ' row instead of with the FT10060R name.
                            FT10Index = FT10IndexArray.IndexOf(FT47ArrayList(wkIndex).xyCode)
                            If FT10Index <> -1 Then
                                lvi.SubItems.Add(FT10Array(FT10Index).FT10060R)
                            Else
                                lvi.SubItems.Add("◆◇　合計　◇◆")
                            End If
                            '未納数量
                            If FT47ArrayList(wkIndex).xyCode <> Nothing Then
                                ' Quantities use the editSu(0) format only when xyCode is set and
                                ' are blank otherwise, while the amount columns are always
                                ' formatted with thousands separators.
                                lvi.SubItems.Add(Format(FT47ArrayList(wkIndex).xyMsu, editSu(0)))
                            Else
                                lvi.SubItems.Add("")
                            End If
                            lvi.SubItems.Add(Format(FT47ArrayList(wkIndex).xyMuri, "#,##0"))   '未納売上



                            '未納変動数
                            lvi.SubItems.Add(Format(FT47ArrayList(wkIndex).xyMara, "#,##0"))
                            If FT47ArrayList(wkIndex).xyCode <> Nothing Then
                                lvi.SubItems.Add(Format(FT47ArrayList(wkIndex).xyRsu, editSu(0)))
                            Else
                                lvi.SubItems.Add("")
                            End If
                            lvi.SubItems.Add(Format(FT47ArrayList(wkIndex).xyRuri, "#,##0"))   '納品売上

                            '納品変動数
                            lvi.SubItems.Add(Format(FT47ArrayList(wkIndex).xyRara, "#,##0"))
                            '単価
                            If FT47ArrayList(wkIndex).xyCode <> Nothing Then
                                ' Unit price keeps two decimals with no thousands separator, e.g.
                                ' 1234.5 shows as 1234.50.
                                lvi.SubItems.Add(Format(FT47ArrayList(wkIndex).xyTanka, "#####0.00"))
                            Else
                                lvi.SubItems.Add("")
                            End If
                            ' Only the last row gets the AliceBlue background, whether or not it
                            ' is the total row.
                            If wkIndex = FT47ArrayList.Count - 1 Then
                                lvi.BackColor = Color.AliceBlue
                            End If

                            .Items.Add(lvi)
                        Next
                    End With

                    ' With 12 or more rows the list view is 14 pixels wider, 749 instead of 735.
                    If FT47ArrayList.Count >= 12 Then
                        sy_meisai.Width = 735 + 14
                    Else
                        sy_meisai.Width = 735
                    End If

                End If
            End If


            Return True         '戻り値をTrue(処理成功)で戻す

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' intArrayIndex picks the entry in FT10ArrayList or FS30ArrayList; the default -1 uses the
    ''' selected row of the active tab's header list, which then must have a selection or
    ''' SelectedItems(0) throws. Each failure found along the way is reported through errProc, yet
    ''' the method still returns True.
    ''' </summary>
    Private Function xyLafSet(Optional ByVal intArrayIndex As Integer = -1) As Boolean

        Dim wkBln As Boolean
        Dim xyFd As fromToDate = Nothing
        Dim wkIdx As Integer = 0
        Dim wkLVI As ListViewItem
        Dim wkRDcnt As Integer = 0
        Dim wkpkCode As String = Nothing
        Dim wkSQL As String = Nothing


        Try
            ' This range from fromToEnd is used here only to build the FS50 query; xyLafTkSum
            ' derives its own range with fromToSet.
            wkBln = fromToEnd(selDate, xyFd)
            If wkBln = False Then

                errProc("frmUriSyohin-xylafSet", "日付範囲の取得に失敗しました。")

            Else

                If intArrayIndex = -1 Then
                    If uriSyPage.SelectedIndex = 1 Then
                        wkLVI = tk_header.SelectedItems(0)

                    Else
                        wkLVI = sy_header.SelectedItems(0)
                    End If
                    wkIdx = wkLVI.Index
                Else
                    wkIdx = intArrayIndex
                End If

                If uriSyPage.SelectedIndex = 1 Then
                    wkSQL = "select * from FT47"
                    ' Single quotes in the code are doubled so the value stays inside the SQL
                    ' literal; tab 1 filters FT47010 by tkCode, other tabs filter FT47020 by
                    ' syCode.
                    wkSQL = wkSQL & " where FT47010 = '" & Replace(CStr(FT10ArrayList(wkIdx).tkCode), "'", "''") & "'"

                    wkBln = FETCHCLS.fetchxyLaf(wkSQL, FT47ArrayList, Me.Name)
                    wkpkCode = FT10ArrayList(wkIdx).tkCode

                Else
                    wkSQL = "select * from FT47"
                    wkSQL = wkSQL & " where FT47020 = '" & Replace(CStr(FS30ArrayList(wkIdx).syCode), "'", "''") & "'"

                    wkBln = FETCHCLS.fetchxyLaf(wkSQL, FT47ArrayList, Me.Name)
                    wkpkCode = FS30ArrayList(wkIdx).syCode

                End If

                If wkBln = True Then
                    ' FS50 records are fetched only after a successful FT47 fetch; xyEdit then
                    ' reshapes FT47ArrayList, which sy_meisai_DispFunc reads afterwards.
                    If FETCHCLS.fetchMei(xyMeiSQL(xyFd, wkpkCode), FS50ArrayList) Then
                        If uriSyPage.SelectedIndex = 1 Then
                            If xyLafTkSum(FT47ArrayList, FS50ArrayList) Then
                                If xyEdit(FT47ArrayList) Then
                                Else
                                    errProc("frmUriSyouhin-xyLafSet", "売上データ再編成に失敗しました")
                                End If
                            Else
                                errProc("frmUriSyouhin-xyLafSet", "売上データ集計に失敗しました")
                            End If
                        Else
                            If xyLafSySum(FT47ArrayList, FS50ArrayList) Then
                                If xyEdit(FT47ArrayList) Then
                                Else
                                    errProc("frmUriSyouhin-xyLafSet", "売上データ再編成に失敗しました")
                                End If
                            Else
                                errProc("frmUriSyouhin-xyLafSet", "売上データ集計に失敗しました")
                            End If
                        End If
                    End If
                End If
            End If
            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''売上データ集計処理（単位：得意先）
    Private Function xyLafTkSum(ByRef FT47ArrayList As ArrayList, ByRef FS50ArrayList As ArrayList) As Boolean

        ' The parameters share the form fields' names, so inside this method FT47ArrayList and
        ' FS50ArrayList mean the passed lists.
        Dim xyFd As New fromToDate
        Dim FT47IndexArray As New ArrayList
        Dim FS50Index As Long = 0
        Dim FT47Index As Long = 0

        Try
            '集計日付範囲取得
            If fromToSet(selDate, xyFd) = False Then
                ' When fromToSet fails, no totals change, but True is still returned.
                errProc("frmUriSyohin-xyLafTkSum", "集計日付範囲取得に失敗しました")

            Else

                '配列にキーをセット
                '品名別明細リスト配列を作成
                For FT47Index = 0 To FT47ArrayList.Count - 1
                    ' With duplicate xySyCode values, only the first FT47 row with that code
                    ' receives the totals, since IndexOf returns the first match.
                    FT47IndexArray.Add(FT47ArrayList(FT47Index).xySyCode)
                Next
                For FS50Index = 0 To FS50ArrayList.Count - 1
                    FT47Index = FT47IndexArray.IndexOf(FS50ArrayList(FS50Index).FS50120R) '品名別明細リスト検索
                    ' FS50 records whose FS50120R matches no FT47 row are skipped and not counted.
                    If FT47Index = -1 Then  '取得されない場合以降の処理を中断して次のレコードへ
                    Else
                        ' FS50020R = "1" adds the record's FS50180R, FS50200R and FS50220R values;
                        ' any other value subtracts them. The xyR totals take every matched
                        ' record, the xyM totals only those dated within startDay..endDay.
                        If FS50ArrayList(FS50Index).FS50020R = "1" Then '納品済み？

                            ' For example, a record with FS50020R "1" and FS50180R 5 dated inside
                            ' the range raises xyMsu and xyRsu by 5; dated outside, it raises only
                            ' xyRsu; with FS50020R "2" it lowers them instead.
                            If FS50ArrayList(FS50Index).FS50040R >= xyFd.startDay And FS50ArrayList(FS50Index).FS50040R <= xyFd.endDay Then
                                FT47ArrayList(FT47Index).xyMsu = FT47ArrayList(FT47Index).xyMsu + FS50ArrayList(FS50Index).FS50180R
                                FT47ArrayList(FT47Index).xyMuri = FT47ArrayList(FT47Index).xyMuri + FS50ArrayList(FS50Index).FS50200R
                                FT47ArrayList(FT47Index).xyMara = FT47ArrayList(FT47Index).xyMara + FS50ArrayList(FS50Index).FS50220R
                            End If
                            FT47ArrayList(FT47Index).xyRsu = FT47ArrayList(FT47Index).xyRsu + FS50ArrayList(FS50Index).FS50180R
                            FT47ArrayList(FT47Index).xyRuri = FT47ArrayList(FT47Index).xyRuri + FS50ArrayList(FS50Index).FS50200R
                            FT47ArrayList(FT47Index).xyRara = FT47ArrayList(FT47Index).xyRara + FS50ArrayList(FS50Index).FS50220R

                        Else
                            If FS50ArrayList(FS50Index).FS50040R >= xyFd.startDay And FS50ArrayList(FS50Index).FS50040R <= xyFd.endDay Then
                                FT47ArrayList(FT47Index).xyMsu = FT47ArrayList(FT47Index).xyMsu - FS50ArrayList(FS50Index).FS50180R
                                FT47ArrayList(FT47Index).xyMuri = FT47ArrayList(FT47Index).xyMuri - FS50ArrayList(FS50Index).FS50200R
                                FT47ArrayList(FT47Index).xyMara = FT47ArrayList(FT47Index).xyMara - FS50ArrayList(FS50Index).FS50220R
                            End If
                            FT47ArrayList(FT47Index).xyRsu = FT47ArrayList(FT47Index).xyRsu - FS50ArrayList(FS50Index).FS50180R
                            FT47ArrayList(FT47Index).xyRuri = FT47ArrayList(FT47Index).xyRuri - FS50ArrayList(FS50Index).FS50200R
                            FT47ArrayList(FT47Index).xyRara = FT47ArrayList(FT47Index).xyRara - FS50ArrayList(FS50Index).FS50220R

                        End If
                        ' xyDataCnt counts each matched record once, whether added or subtracted
                        ' and whether inside the range or not.
                        FT47ArrayList(FT47Index).xyDataCnt = FT47ArrayList(FT47Index).xyDataCnt + 1

                    End If
                Next
            End If
            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function


End Class
