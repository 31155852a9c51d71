' Builds and shows a ranked (ABC) sales analysis by department. uriEdit reads the department
' records in their list order and numbers them, letting equal consecutive values share a number.
' For each record it works out the margin rate, the share, the running share, an A/B/C rank from
' rankSet and a share of the other measure. It then replaces the caller's list with at most
' cmbLimit rows, followed by a "(順位内)" subtotal row and a grand-total row. abcDispFunc must run
' after uriEdit: it tells those two summary rows apart by their empty code, empty rank and
' total-row name. The opUriage option chooses whether sales or gross profit drives the ranking in
' both. bunSkMeiSQL builds the FS50 query text for a date range.
Partial Public Class frmUriBunseki
    Inherits System.Windows.Forms.Form



    '##################################################################
    '# 処　理　名：部門別売上データ編集
    '# 機能　説明：部門情報に本部配賦した情報を返す
    '# 関連　events：
    '# ＤＢ　access：PRDDAT/CMPDAT
    '##################################################################
    Private Function uriEdit(ByRef bunSkData As ArrayList) As Boolean
        Dim edtCnt As Integer
        Dim cnt As Integer

        Dim ArrayBun As ArrayList
        Dim Item As FETCHCLS.bunSkData
        Dim sngKosei As Single
        Dim bunMaxCd As Long
        Dim askUkin As Long
        Dim askAkin As Long
        Dim aukUkin As Long
        Dim aukAkin As Long
        Dim sumAkin As Long
        Dim wsUkin As Long
        Dim wsAkin As Long

        ArrayBun = New ArrayList

        edtCnt = 0
        cnt = 0
        bunMaxCd = 0
        askUkin = 0
        askAkin = 0
        aukUkin = 0
        aukAkin = 0
        sumAkin = 0
        wsUkin = 0
        wsAkin = 0
        sngKosei = 0

        Try

            For edtCnt = 0 To bunSkData.Count - 1
                ' Totals are taken over every input record, before the display limit is applied,
                ' so every share below is a share of the full total and not only of the rows
                ' shown.
                wsUkin += bunSkData(edtCnt).bunUkin
                wsAkin += bunSkData(edtCnt).bunAkin
            Next

            bunMaxCd = 999999999

            For edtCnt = 0 To bunSkData.Count - 1
                '表示件数指定
                If cnt > CInt(Me.cmbLimit.Text) - 1 Then
                    Exit For
                End If
                If Me.opUriage.Checked = True Then      '売上
                    ' A value below the previous one gets a new number that also skips past any
                    ' ties; an equal value keeps the number. Example for 500, 300, 300, 100: 500
                    ' gives 1, 300 gives 2, the second 300 raises sumAkin to 1 and stays 2, and
                    ' 100 gives 2+1+1 = 4.
                    If bunMaxCd > bunSkData(edtCnt).bunUkin Then
                        bunMaxCd = bunSkData(edtCnt).bunUkin
                        aukUkin += 1    '値が同額の時は部門Noも同じとする
                        If sumAkin > 0 Then
                            aukUkin = aukUkin + sumAkin
                            sumAkin = 0
                        End If
                    Else
                        sumAkin += 1
                    End If
                Else
                    If bunMaxCd > bunSkData(edtCnt).bunAkin Then
                        bunMaxCd = bunSkData(edtCnt).bunAkin
                        aukUkin += 1    '値が同額の時は部門Noも同じとする
                        If sumAkin > 0 Then
                            aukUkin = aukUkin + sumAkin
                            sumAkin = 0
                        End If
                    Else
                        sumAkin += 1
                    End If
                End If

                Item = New FETCHCLS.bunSkData
                Item.bunNo = aukUkin    '配列のカウントでも良い?
                Item.buncode = bunSkData(edtCnt).buncode
                Item.bunname = bunSkData(edtCnt).bunname
                Item.bunSu = bunSkData(edtCnt).bunSu    '数量は足せない
                Item.bunUkin = bunSkData(edtCnt).bunUkin
                Item.bunAkin = bunSkData(edtCnt).bunAkin

                ' Margin rate is profit over sales; 250 profit on 1000 sales gives 25. Either
                ' value being zero yields 0, which also avoids dividing by zero.
                If bunSkData(edtCnt).bunUkin <> 0 And bunSkData(edtCnt).bunAkin <> 0 Then   '粗利率 通常
                    sngKosei = (bunSkData(edtCnt).bunAkin / bunSkData(edtCnt).bunUkin) * 100
                Else
                    sngKosei = 0
                End If
                Item.bunAritu = sngKosei

                If Me.opUriage.Checked = True Then
                    ' Share of the chosen measure against the full total, e.g. 1000 of 4000 gives
                    ' 25.
                    If bunSkData(edtCnt).bunUkin <> 0 And wsUkin <> 0 Then    '構成比 売上
                        sngKosei = (bunSkData(edtCnt).bunUkin / wsUkin) * 100      '20110531 *追加
                    Else
                        sngKosei = 0
                    End If
                ElseIf bunSkData(edtCnt).bunAkin <> 0 And wsAkin <> 0 Then        '構成比 粗利
                    sngKosei = (bunSkData(edtCnt).bunAkin / wsAkin) * 100 '20110531 *追加
                Else
                    sngKosei = 0
                End If
                Item.bunKosei = sngKosei     'ok

                If Me.opUriage.Checked = True Then
                    ' The running total adds the current row before dividing, so the first row's
                    ' running share equals its own share.
                    aukAkin = aukAkin + bunSkData(edtCnt).bunUkin   '累積売上
                    If aukAkin <> 0 And wsUkin <> 0 Then
                        sngKosei = (aukAkin / wsUkin) * 100
                    Else
                        sngKosei = 0
                    End If
                Else
                    aukAkin = aukAkin + bunSkData(edtCnt).bunAkin      '累積粗利
                    If aukAkin <> 0 And wsAkin <> 0 Then
                        sngKosei = (aukAkin / wsAkin) * 100
                    Else
                        sngKosei = 0
                    End If
                End If
                Item.bunRkousei = sngKosei

                ' The rank comes from the running share, so rows are classed by where they fall in
                ' the accumulated total.
                Item.bunRank = rankSet(sngKosei)    'ランク設定

                If Me.opUriage.Checked = True Then
                    ' Sub-share uses the measure not chosen for ranking: profit when ranking by
                    ' sales, sales when ranking by profit.
                    If bunSkData(edtCnt).bunAkin <> 0 And wsAkin <> 0 Then        'OK?
                        sngKosei = (bunSkData(edtCnt).bunAkin / wsAkin) * 100
                    Else
                        sngKosei = 0
                    End If
                ElseIf bunSkData(edtCnt).bunUkin <> 0 And wsUkin <> 0 Then
                    sngKosei = (bunSkData(edtCnt).bunUkin / wsUkin) * 100
                Else
                    sngKosei = 0
                End If
                Item.bunKoseiSub = sngKosei

                ArrayBun.Add(Item)

                cnt = cnt + 1

                ' These sums cover only the kept rows and feed the "(順位内)" subtotal.
                askUkin = askUkin + bunSkData(edtCnt).bunUkin           '計 150104
                askAkin = askAkin + bunSkData(edtCnt).bunAkin

            Next

            ' The list passed ByRef is emptied and refilled with new objects, so the caller sees
            ' only the ranked rows and the two summary rows added below.
            bunSkData.Clear()

            For edtCnt = 0 To ArrayBun.Count - 1
                Dim soeData As New FETCHCLS.bunSkData
                soeData.bunNo = ArrayBun(edtCnt).bunNo
                soeData.buncode = ArrayBun(edtCnt).buncode
                soeData.bunname = ArrayBun(edtCnt).bunname
                soeData.bunSu = ArrayBun(edtCnt).bunSu
                soeData.bunUkin = ArrayBun(edtCnt).bunUkin
                soeData.bunAkin = ArrayBun(edtCnt).bunAkin

                soeData.bunAritu = ArrayBun(edtCnt).bunAritu
                soeData.bunKosei = ArrayBun(edtCnt).bunKosei
                soeData.bunRkousei = ArrayBun(edtCnt).bunRkousei
                soeData.bunRank = ArrayBun(edtCnt).bunRank
                soeData.bunKoseiSub = ArrayBun(edtCnt).bunKoseiSub

                bunSkData.Add(soeData)
            Next

            '順位内データ追加 PK=bunNO=0とする
            Dim juniData As New FETCHCLS.bunSkData
            ' No code, number or rank is set here, so abcDispFunc leaves this row's number,
            ' quantity, running share and rank blank.
            juniData.bunname = "(順位内)"   'とりあえず設定
            juniData.bunUkin = askUkin
            juniData.bunAkin = askAkin

            If askUkin <> 0 And askAkin <> 0 Then   '％
                sngKosei = (askAkin / askUkin) * 100
            Else
                sngKosei = 0
            End If

            juniData.bunAritu = sngKosei
            If Me.opUriage.Checked = True Then
                If askUkin <> 0 And wsUkin <> 0 Then
                    ' Subtotal share of the chosen measure, e.g. kept sales of 3000 out of 4000
                    ' gives 75.
                    sngKosei = (askUkin / wsUkin) * 100
                Else
                    sngKosei = 0
                End If
            Else
                If askAkin <> 0 And wsAkin <> 0 Then
                    sngKosei = (askAkin / wsAkin) * 100
                Else
                    sngKosei = 0
                End If
            End If
            juniData.bunKosei = sngKosei

            If Me.opUriage.Checked = True Then
                If askAkin <> 0 And wsAkin <> 0 Then
                    sngKosei = (askAkin / wsAkin) * 100
                Else
                    sngKosei = 0
                End If
            Else
                If askUkin <> 0 And wsUkin <> 0 Then
                    sngKosei = (askUkin / wsUkin) * 100
                Else
                    sngKosei = 0
                End If
            End If

            juniData.bunKoseiSub = sngKosei

            bunSkData.Add(juniData)

            Dim godData As New FETCHCLS.bunSkData

            ' Only the name, amounts and margin rate are set. abcDispFunc matches this exact name
            ' text to blank the share columns and colour the row, so the two strings must stay
            ' identical.
            godData.bunname = "◆◇　合計　◇◆"     'とりあえず設定
            godData.bunUkin = wsUkin
            godData.bunAkin = wsAkin

            If wsUkin <> 0 And wsAkin <> 0 Then   '％
                sngKosei = (wsAkin / wsUkin) * 100
            Else
                sngKosei = 0
            End If

            godData.bunAritu = sngKosei
            bunSkData.Add(godData)

            uriEdit = True
        Catch ex As Exception
            Throw
        End Try

    End Function

    '##################################################################
    '# 処　理　名：部門別売上データ検索条件作成
    '# 機能　説明：
    '# 関連　events：
    '# ＤＢ　access：PRDDAT/CMPDAT
    '##################################################################
    Private Function bunSkMeiSQL(ByRef ftoDate As COMMONMDL.fromToDate, _
    Optional ByVal strCode As String = Nothing) As String

        Dim sqlNm As String
        Dim strSQL As String
        sqlNm = Nothing

        Try
            strSQL = Nothing
            '部門指定
            strSQL = "select * from FS50 where FS50010 = '1'"  '売上データ

            ' Slip type 99 is left out of the query.
            strSQL += " and FS50060 <>" & 99     '伝票種類

            strSQL += " and FS50040 between '" & ftoDate.startDay & "'"
            strSQL += " and '" & ftoDate.endDay & "'"

            ' In VB a Nothing string compares equal to "", so an empty code also skips the
            ' department filter. Single quotes inside the code are doubled before it is placed in
            ' the quoted literal.
            If strCode <> Nothing Then '20091101コード無の対応
                strSQL += " and FS50080 = '" & Replace(Trim(strCode), "'", "''") & "'"  '部門コード
            End If

            '売上、粗利の編集は別途(１レコード)行うので'zeicode'は除く
            strSQL += " and FS50120 <> '" & "zeicode" & "'"

            ' Tab page index 1 orders by FS50120; every other page orders by FS50070.
            If Me.uriBunPage.SelectedIndex = 1 Then
                strSQL += " order by FS50120"   '部門名称順
            Else
                strSQL += " order by FS50070"   'ユーザコード
            End If

            sqlNm = strSQL
        Catch ex As Exception
            Throw
        End Try
        Return sqlNm
    End Function

    '##################################################################
    '# 処　理　名：ランク設定処理
    '# 機能　説明：
    '# 関連　events：
    '# ＤＢ　access：PRDDAT/CMPDAT
    '##################################################################
    Private Function rankSet(ByVal sngData As Single) As String


        Dim wkRank As String

        wkRank = Nothing

        Try
            '20101028 割合変更
            If sngData <= 70 Then   'A<=70%
                ' Bounds are inclusive: exactly 70 gives A, exactly 90 gives B, and anything above
                ' 90 gives C.
                wkRank = "A"

            ElseIf sngData <= 90 Then   'B>70%～90%
                wkRank = "B"

            Else   'C>90%
                wkRank = "C"

            End If

            rankSet = wkRank
        Catch ex As Exception
            Throw
        End Try

    End Function


    '##################################################################
    '# 処　理　名：データ表示処理
    '# 機能　説明：
    '# 関連　events：
    '# ＤＢ　access：PRDDAT/CMPDAT
    '##################################################################
    Private Function abcDispFunc(ByRef bunSkData As ArrayList) As Boolean

        Dim cntData As Integer
        Dim sngKosei As Single
        Dim lngWork As Long
        Dim LvItm As ListViewItem

        cntData = 0
        sngKosei = 0
        lngWork = 0

        Try
            ' An empty list leaves abcView untouched; it is not cleared.
            If bunSkData.Count <> 0 Then

                With abcView
                    .Items.Clear()

                    For cntData = 0 To bunSkData.Count - 1
                        LvItm = New ListViewItem()


                        ' Summary rows carry no code, so their number and quantity columns stay
                        ' blank.
                        If bunSkData(cntData).buncode <> Nothing Then
                            LvItm.Text = bunSkData(cntData).bunNo   '部門NO
                        Else
                            LvItm.Text = ""
                        End If

                        LvItm.SubItems.Add(bunSkData(cntData).bunname)  '部門名称

                        If bunSkData(cntData).buncode <> Nothing Then
                            LvItm.SubItems.Add(Format(bunSkData(cntData).bunSu, COMMONMDL.editSu(0)))
                        Else
                            LvItm.SubItems.Add("")
                        End If

                        LvItm.SubItems.Add(Format(bunSkData(cntData).bunUkin, "#,##0"))

                        LvItm.SubItems.Add(Format(bunSkData(cntData).bunAkin, "#,##0"))
                        '売上比率・粗利率・・・・
                        LvItm.SubItems.Add(Format(bunSkData(cntData).bunAritu, "###0.00") & "%")

                        If bunSkData(cntData).bunname <> "◆◇　合計　◇◆" Then
                            LvItm.SubItems.Add(Format(bunSkData(cntData).bunKosei, "###0.00") & "%") '構成比
                        Else
                            LvItm.SubItems.Add("")
                        End If

                        ' Only rows that uriEdit ranked have a rank, so both summary rows get
                        ' blank running-share and rank columns.
                        If bunSkData(cntData).bunRank <> Nothing Then
                            LvItm.SubItems.Add(Format(bunSkData(cntData).bunRkousei, "###0.00") & "%") '累積構成比
                            LvItm.SubItems.Add(bunSkData(cntData).bunRank)  'ランク
                        Else  '合計
                            LvItm.SubItems.Add("")
                            LvItm.SubItems.Add("")
                        End If

                        If bunSkData(cntData).bunname <> "◆◇　合計　◇◆" Then
                            LvItm.SubItems.Add(Format(bunSkData(cntData).bunKoseiSub, "###0.00") & "%") '副構成比
                        Else
                            LvItm.SubItems.Add("")
                            LvItm.BackColor = Color.AliceBlue
                        End If

                        .Items.Add(LvItm)

                    Next
                End With

                ' The count includes the two summary rows, so the view widens once more than 18
                ' ranked rows are shown.
                If bunSkData.Count > 20 Then
                    Me.abcView.Width = 749
                Else
                    Me.abcView.Width = 735
                End If

            End If

            abcDispFunc = True

        Catch ex As Exception
            Throw
        End Try

    End Function


End Class
