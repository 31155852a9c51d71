' Lets the user pick a trading partner for the slip form frmInpDen and copies that partner's
' details into it. When DenTab's index is 0 or 1, rows come from FT10, the title says customer
' search, and a staff row from FS41 is also required; otherwise rows come from FS10 and the title
' says supplier search. Three tabs list the partners by code (kenlist), by kana with an
' initial-kana filter (kanalist) and by staff with a staff filter (tanlist), and every query goes
' through listSet. OK, double-click and Enter all run one chain: list check, staff check where
' needed, SelVal, tkDataSet, then Dispose. The shared chkTr and selTr remember the chosen tab from
' one opening to the next.
Option Explicit On

Public Class frmTkSelect


    ''' <summary>
    ''' SelVal fills these fields from the selected row and tkDataSet reads them. They live only as
    ''' long as this form instance.
    ''' </summary>
    Dim tkCode As String
    Dim tkName As String
    Dim tkDay As String
    Dim tkZei As String
    Dim tkTanCode As String
    Dim tkTanName As String
    Dim jyu1 As String
    Dim jyu2 As String
    Dim tel As String
    Dim mail As String
    Dim yaku As String
    Dim tkKh As String
    Dim tkZh As String

    ''' <summary>
    ''' Row lists filled through FETCHCLS on each listSet call. The FT10 list is used when DenTab is
    ''' 0 or 1, and the FS10 list otherwise.
    ''' </summary>
    Private FT10ArrayList As New ArrayList
    Private FS10ArrayList As New ArrayList

    ''' <summary>
    ''' Key columns (FT10010R / FS10010R) in the same order as the row lists, so IndexOf on a code
    ''' gives the row position. listSet clears and rebuilds them after each successful fetch.
    ''' </summary>
    Private FT10IndexArray As New ArrayList
    Private FS10IndexArray As New ArrayList

    ''' <summary>
    ''' FS41 rows and their FS41010R keys, loaded only in Load on the DenTab 0–1 path. SelVal looks
    ''' up a partner's FT10020R here to reach its staff row.
    ''' </summary>
    Private FS41ArrayList As New ArrayList

    Private FS41IndexArray As New ArrayList

    '****************************
    '*                          *
    '*    フォームロード時処理   *
    '*                          *
    '****************************
    Private Sub frmTkSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim sqlStr As String = Nothing          'sql文
        Dim strTabStr() As String = {}          'ListBox内容
        Dim wkList As New ListBox
        Dim cnt As Long = 0

        ' When chkTr is set, the remembered tab selTr is restored first. If this changes tkTab's
        ' index, tkTab_SelectedIndexChanged fires and loads that tab's list. kanaSet and tanCmbSet
        ' also set their combo to index 0, which fires the combo handler and runs listSet, so the
        ' list can be filled before the listSet call below as well.
        Try

            'フォームボーダースタイル"固定"
            Me.FormBorderStyle = FormBorderStyle.FixedSingle

            'タブ選択記憶判定
            If chkTr = True Then

                'タブ選択記録設定
                tkTab.SelectedIndex = selTr

                'フリガナ選択時
                If selTr = 1 Then

                    'フリガナコンボボックス設定
                    Call kanaSet()

                    '担当者選択時
                ElseIf selTr = 2 Then

                    '担当者コンボボックス設定
                    Call tanCmbSet()

                End If

            End If

            'チェックボックス設定
            chkTab.Checked = chkTr

            'セットSQL判定
            If frmInpDen.DenTab.SelectedIndex <= 1 Then

                ' FS41 is loaded once, before the partner list, so SelVal can resolve the staff
                ' code of any FT10 row.
                sqlStr = "select * from FS41 order by FS41010"

                Dim tanRet As Boolean = FETCHCLS.fetchFS41(sqlStr, FS41ArrayList)

                For cnt = 0 To FS41ArrayList.Count - 1

                    FS41IndexArray.Add(FS41ArrayList.Item(cnt).FS41010R)

                Next
                ' Sort column per tab: 0 orders by code FT10010, 1 by kana FT10070, 2 by staff
                ' FT10020 then code. For example, with a remembered selTr of 2 the tab index is
                ' already 2, so the query ends "order by FT10020,FT10010".
                strTabStr = New String() {"FT10010", "FT10070", "FT10020,FT10010"}
                sqlStr = "select * from " & "FT10" & " order by " & strTabStr(tkTab.SelectedIndex)

            Else

                ' Only two sort columns exist on this path, matching the two tabs that
                ' tkTab_Selecting leaves selectable when DenTab is above 1.
                strTabStr = New String() {"FS10010", "FS10070"}
                sqlStr = "select * from " & "FS10" & " order by " & strTabStr(tkTab.SelectedIndex)

            End If

            'list表示処理
            If listSet(sqlStr) = False Then

                errProc("取引先データセットに失敗しました。", "frmtkSelect_New")
                Exit Sub

            End If

            'リストボックスの設定
            If selTr = 0 Then

                ' The list is chosen by selTr rather than by tkTab's current index. Its item count
                ' only decides whether the title is set; an empty list leaves the caption
                ' unchanged.
                wkList = kenlist

            ElseIf selTr = 1 Then

                wkList = kanalist

            Else

                wkList = tanlist

            End If

            'タイトル表示
            If wkList.Items.Count <> 0 Then

                With Me

                    ' The title follows the same DenTab split as the data source: 0–1 gives
                    ' customer search, anything else gives supplier search.
                    If frmInpDen.DenTab.SelectedIndex <= 1 Then

                        .Text = "得意先検索"

                    Else

                        .Text = "仕入先検索"

                    End If

                End With

            End If

        Catch ex As Exception

            ' The Catch reports to errProc with the location first and the exception text second,
            ' as the other handlers do.
            errProc("frmTkSelect_Load", ex.ToString)

        End Try

    End Sub

    '****************************
    '*                          *
    '*      フォーム表示時      *
    '*                          *
    '****************************
    Private Sub frmSySelect_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Try

            'フォーカスセット
            If kenlist.Items.Count <> 0 Then

                ' Focus goes to kenlist even when another tab was restored. It is skipped only
                ' when kenlist has no items.
                kenlist.Select()

            End If

        Catch ex As Exception

            errProc("frmTkSelect_Shown", ex.ToString)

        End Try

    End Sub

    '****************************
    '*                          *
    '*      リストの設定        *
    '*                          *
    '****************************
    Private Function listSet(ByVal strSQL As String) As Boolean

        ' Runs strSQL against FT10 or FS10 (chosen by DenTab) and shows the rows in the current
        ' tab's list. Each entry is the code padded to 13 characters followed by the
        ' FT10060R/FS10060R column. For example, code "A001" becomes "A001" plus nine spaces, then
        ' the name. Callers recover the code with Left(...,13) and the name from position 14.
        Dim i As Integer = 0
        Dim wkList As New ListBox

        Try

            Dim blnRet As Boolean = True

            ' The target list follows tkTab, so the tab index must already match the tab the query
            ' belongs to when this is called.
            If tkTab.SelectedIndex = 0 Then

                wkList = kenlist

            ElseIf tkTab.SelectedIndex = 1 Then

                wkList = kanalist

            Else

                wkList = tanlist


            End If

            If frmInpDen.DenTab.SelectedIndex <= 1 Then

                Dim fetchRet As Boolean = FETCHCLS.fetchFT10(strSQL, FT10ArrayList)

                If fetchRet = True Then

                    ' The index array is rebuilt in row order so FT10IndexVal positions line up
                    ' with FT10ArrayList items.
                    FT10IndexArray.Clear()

                    For i = 0 To FT10ArrayList.Count - 1

                        FT10IndexArray.Add(FT10ArrayList.Item(i).FT10010R)

                    Next

                    With wkList

                        .Items.Clear()

                        ' Redraw is suspended while items are added one by one, then resumed by
                        ' EndUpdate.
                        .BeginUpdate()

                        For i = 0 To FT10ArrayList.Count - 1

                            .Items.Add(FT10ArrayList.Item(i).FT10010R.PadRight(13) & FT10ArrayList.Item(i).FT10060R)

                        Next

                        .EndUpdate()

                        ' Preselecting the first entry lets Enter or OK confirm at once. This
                        ' needs at least one row: with an empty result this assignment throws, and
                        ' the exception goes to the caller's Catch.
                        .SelectedIndex = 0

                    End With

                Else

                    ' After a failed fetch the visible list is emptied, and the function still
                    ' returns True.
                    wkList.Items.Clear()

                End If

            Else

                Dim fetchRet As Boolean = FETCHCLS.fetchFS10(strSQL, FS10ArrayList)

                If fetchRet = True Then

                    FS10IndexArray.Clear()

                    For i = 0 To FS10ArrayList.Count - 1

                        FS10IndexArray.Add(FS10ArrayList.Item(i).FS10010R)

                    Next

                    With wkList

                        .Items.Clear()
                        .BeginUpdate()

                        For i = 0 To FS10ArrayList.Count - 1

                            .Items.Add(FS10ArrayList.Item(i).FS10010R.PadRight(13) & FS10ArrayList.Item(i).FS10060R)

                        Next

                        .EndUpdate()
                        .SelectedIndex = 0

                    End With

                Else

                    wkList.Items.Clear()

                End If

            End If

            ' blnRet is never set to False, so the result is True whenever no exception occurs;
            ' failures reach callers only as exceptions.
            listSet = blnRet

        Catch ex As Exception

            ' The exception is rethrown unchanged so the calling event handler's Catch reports it
            ' through errProc.
            Throw

        End Try

    End Function

    '****************************
    '*                          *
    '*        税区分設定        *
    '*                          *
    '****************************
    Private Function zeikubSet(ByVal strZei As String) As String

        ' Turns a tax-category code into display text through zeiName. A single space means the
        ' partner has no own setting, so the default FC00180R from the FC00 settings record is
        ' used instead: " " becomes zeiName(fc00rec.FC00180R, False). Both DenTab branches behave
        ' the same way.
        Dim TKArLst As ArrayList = New ArrayList
        Dim syArLst As ArrayList = New ArrayList

        Dim fc00rec As New FETCHCLS.FC00TYPE

        ' This stays Nothing when the FC00 fetch fails, so the slip's tax field is then filled
        ' with Nothing.
        zeikubSet = Nothing

        Try

            'セットSQL判定
            If frmInpDen.DenTab.SelectedIndex <= 1 Then

                ' Only the exact one-space value takes the default. An empty string or a longer
                ' blank string is passed to zeiName as it is.
                If strZei <> " " Then

                    zeikubSet = zeiName(strZei, False)

                Else

                    'JFC00フェッチ判定
                    If FETCHCLS.fetchFC00(fc00rec) = False Then

                        ' The failure is reported but not thrown, so SelVal continues with a
                        ' Nothing tax text.
                        errProc("frmTkSelect-zeikubSet", "基本設定の取得に失敗しました。")

                    Else

                        zeikubSet = zeiName(fc00rec.FC00180R, False)

                    End If

                End If

            Else

                If strZei <> " " Then

                    zeikubSet = zeiName(strZei, False)

                Else

                    'JFC00フェッチ判定
                    If FETCHCLS.fetchFC00(fc00rec) = False Then

                        errProc("frmTkSelect-zeikubSet", "基本設定の取得に失敗しました。")

                    Else

                        zeikubSet = zeiName(fc00rec.FC00180R, False)

                    End If

                End If

            End If


        Catch ex As Exception

            Throw

        End Try

    End Function

    '****************************
    '*                          *
    '*    タブ選択記録処理       *
    '*                          *
    '****************************
    Private Sub chkTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTab.Click

        Try

            ' chkTr and selTr outlive this form, so the next Load can restore the tab. Unchecking
            ' resets the remembered tab to 0.
            chkTr = chkTab.Checked

            If chkTab.Checked = True Then

                selTr = tkTab.SelectedIndex

            Else

                selTr = 0

            End If

        Catch ex As Exception

            errProc("frmtkSelect-chkTab_Click", ex.ToString)

        End Try

    End Sub

    '****************************
    '*                          *
    '*     キーダウン時処理      *
    '*                          *
    '****************************
    Private Sub tkTab_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tkTab.KeyDown

        Try

            ' Right and Left wrap around the tabs. With DenTab at 0–1 there are three tabs: Right
            ' goes 0→1→2→0 and Left goes 0→2→1→0. Otherwise either arrow toggles between 0 and 1,
            ' keeping tab 2 out of reach.
            If e.KeyCode = Keys.Right Then

                'セットSQL判定
                If frmInpDen.DenTab.SelectedIndex <= 1 Then

                    If tkTab.SelectedIndex = 0 Then

                        tkTab.SelectedIndex = 1

                    ElseIf tkTab.SelectedIndex = 1 Then

                        tkTab.SelectedIndex = 2

                    Else

                        tkTab.SelectedIndex = 0

                    End If

                Else

                    If tkTab.SelectedIndex = 0 Then

                        tkTab.SelectedIndex = 1

                    Else

                        tkTab.SelectedIndex = 0

                    End If

                End If

            ElseIf e.KeyCode = Keys.Left Then

                'セットSQL判定
                If frmInpDen.DenTab.SelectedIndex <= 1 Then

                    If tkTab.SelectedIndex = 0 Then

                        tkTab.SelectedIndex = 2

                    ElseIf tkTab.SelectedIndex = 1 Then

                        tkTab.SelectedIndex = 0

                    Else

                        tkTab.SelectedIndex = 1

                    End If

                Else

                    If tkTab.SelectedIndex = 0 Then

                        tkTab.SelectedIndex = 1

                    Else

                        tkTab.SelectedIndex = 0

                    End If

                End If

            End If

        Catch ex As Exception

            errProc("frmtkSelect-tkTab_KeyDown", ex.ToString)

        End Try

    End Sub

    '****************************
    '*                          *
    '*     タブ選択時処理        *
    '*                          *
    '****************************
    Private Sub tkTab_SelectedIndexChanged(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) Handles tkTab.SelectedIndexChanged

        Dim strSql As String = Nothing

        Try

            ' Tab 0 reloads the full list by code here. Tabs 1 and 2 rebuild their combo instead;
            ' the combo's SelectedIndex=0 fires its handler, and that handler loads the list.
            If tkTab.SelectedIndex = 0 Then

                'セットSQL判定
                If frmInpDen.DenTab.SelectedIndex <= 1 Then

                    ' This matches the tab-0 sort used in Load, so returning to tab 0 always shows
                    ' every row in code order.
                    strSql = "select * from FT10" & " order by FT10010"

                Else

                    strSql = "select * from FS10" & " order by FS10010"

                End If

                'リスト表示
                If listSet(strSql) = True Then

                    kenlist.Focus()

                Else

                    errProc("frmTkTabSelect-tkTabSeletedIndexChanged_Click", _
                            "リスト表示に失敗しました。")

                End If

            ElseIf tkTab.SelectedIndex = 1 Then

                Call kanaSet()
                kanalist.Focus()

            Else

                Call tanCmbSet()
                tanlist.Focus()

            End If

            ' Same rule as chkTab_Click: the tab is remembered only while the checkbox is on, and
            ' 0 is stored otherwise.
            If chkTab.Checked = True Then

                selTr = tkTab.SelectedIndex

            Else

                selTr = 0

            End If

        Catch ex As Exception

            errProc("frmtkSelect-tkTab_SelectedIndexChanged", ex.ToString)

        End Try

    End Sub

    '****************************
    '*                          *
    '*    タブ選択時処理         *
    '*                          *
    '****************************
    Private Sub tkTab_Selecting(ByVal sender As System.Object, _
                                ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tkTab.Selecting

        Try

            '仕入、売上の時
            '担当者のタブにフォーカスが移らないようにする
            If frmInpDen.DenTab.SelectedIndex > 1 Then

                ' Cancelling here keeps the staff tab from being selected when DenTab is above 1.
                ' FS10 rows are never loaded into tanlist, and cmbTan's handler always queries
                ' FT10.
                If e.TabPageIndex = 2 Then

                    e.Cancel = True

                End If

            End If

        Catch ex As Exception

            errProc("frmTkSelect-tkTab_Selecting", ex.ToString)

        End Try

    End Sub

    '****************************
    '*                          *
    '*    フリガナ変更時        *
    '*                          *
    '****************************
    Private Sub cmbKana_SelectedIndexChanged(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs) Handles cmbKana.SelectedIndexChanged

        Dim sqlStr As String = Nothing
        Dim strArry() As String = New String() {}

        Try

            '文字配列設定
            strArry = New String() {"カ", "サ", "タ", "ナ", "ハ", _
                                    "マ", "ヤ", "ラ", "ワ", "ン"}

            ' Index 0 is the all-rows entry. For index n of 1 or more, the range runs from the
            ' first character of the combo text to strArry(n-1), the first kana of the next row.
            ' For index 2 ("カ～コ") this gives between 'カ' and 'サ' and <> 'サ'. BETWEEN includes the
            ' upper value, and the <> removes only a value exactly equal to it; longer strings
            ' starting with 'サ' already sort above it.
            If cmbKana.SelectedIndex <> -1 Then

                'セットSQL判定
                If frmInpDen.DenTab.SelectedIndex <= 1 Then

                    '頭文字 SQL文設定
                    If cmbKana.SelectedIndex = 0 Then

                        'SQL文設定
                        sqlStr = sqlStr & "select * from FT10"
                        sqlStr = sqlStr & " order by FT10070"

                    Else

                        'SQL文設定
                        sqlStr = sqlStr & "select * from FT10 where FT10070 between "
                        sqlStr = sqlStr & "'" & Strings.Left(cmbKana.Text, 1) & "'"
                        sqlStr = sqlStr & " and " & "'" & strArry(cmbKana.SelectedIndex - 1) & "'"
                        sqlStr = sqlStr & " and FT10070 <> " & "'" & strArry(cmbKana.SelectedIndex - 1) & "'"
                        sqlStr = sqlStr & " order by FT10070"

                    End If

                Else

                    '頭文字 SQL文設定
                    If cmbKana.SelectedIndex = 0 Then

                        'SQL文設定
                        sqlStr = sqlStr & "select * from FS10"
                        sqlStr = sqlStr & " order by FS10070"

                    Else

                        'SQL文設定
                        sqlStr = sqlStr & "select * from FS10 where FS10070 between "
                        sqlStr = sqlStr & "'" & Strings.Left(cmbKana.Text, 1) & "'"
                        sqlStr = sqlStr & " and " & "'" & strArry(cmbKana.SelectedIndex - 1) & "'"
                        sqlStr = sqlStr & " and FS10070 <> " & "'" & strArry(cmbKana.SelectedIndex - 1) & "'"
                        sqlStr = sqlStr & " order by FS10070"

                    End If

                End If

                ' listSet writes into kanalist here, because kanaSet only fills this combo after
                ' tab 1 has been selected.
                If listSet(sqlStr) = False Then

                    errProc("frmTkSelect-cmbKana_SelectedIndexChanged", "リスト表示に失敗しました。")

                End If

            End If

        Catch ex As Exception

            errProc("frmTkSelect-cmbKana_SelectedIndexChanged", ex.ToString)

        End Try

    End Sub

    '****************************
    '*                          *
    '*    担当者変更時           *
    '*                          *
    '****************************
    Private Sub cmbTan_SelectedIndexChanged(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles cmbTan.SelectedIndexChanged

        Dim sqlStr As String = Nothing
        Dim strArry() As String = New String() {}

        Try

            '頭文字 SQL文設定
            If cmbTan.SelectedIndex = 0 Then

                'SQL文設定
                sqlStr = sqlStr & "select * from FT10"
                sqlStr = sqlStr & " order by FT10020,FT10010"

            Else

                'SQL文設定
                sqlStr = sqlStr & "select * from FT10 where FT10020 = "
                ' tanCmbSet pads each staff code to 3 characters before the name, so Left 3 and
                ' Trim recover the code. Example: "7" padded to "7  " gives where FT10020 = '7'.
                ' Codes longer than three characters are cut here. Single quotes are doubled for
                ' the SQL literal.
                sqlStr = sqlStr & "'" & Replace(Trim(Strings.Left(cmbTan.Text, 3)), "'", "''") & "'"
                sqlStr = sqlStr & " order by FT10010"

            End If

            If listSet(sqlStr) = False Then

                errProc("frmTkSelect-cmbTan_SelectedIndexChanged", "リスト表示に失敗しました。")

            End If

        Catch ex As Exception

            errProc("frmtkSelect-cmbTan_SelectedIndexChanged", ex.ToString)

        End Try

    End Sub

    '****************************
    '*                          *
    '*     OKボタン押下時       *
    '*                          *
    '****************************
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Try

            ' Nothing happens unless the current tab's list has a selected entry.
            If list選択状態() Then

                If frmInpDen.DenTab.SelectedIndex <= 1 Then

                    ' The code is the trimmed first 13 characters of the selected entry in the
                    ' current tab's list, matching listSet's padding. IIf evaluates all its
                    ' arguments, which only costs three Text reads here.
                    If 担当者ExistCheck(Trim(Strings.Left(CStr(IIf(tkTab.SelectedIndex = 0, kenlist.Text, IIf(tkTab.SelectedIndex = 1, kanalist.Text, tanlist.Text))), 13))) = True Then

                        ' The order matters: SelVal fills the fields that tkDataSet writes. The
                        ' form is disposed only when both succeed; otherwise it stays open for
                        ' another pick.
                        If SelVal() = True Then

                            If tkDataSet() = True Then

                                Me.Dispose()

                            Else

                                errProc("frmTkSelect-btnOk_Click", "データセットに失敗しました")

                            End If

                        End If

                    Else

                        MsgBox("担当者が未登録の為選択できません", vbExclamation + vbOKOnly, "ARTeMiS")
                        Exit Sub

                    End If

                Else

                    If SelVal() = True Then

                        If tkDataSet() = True Then

                            Me.Dispose()

                        Else

                            errProc("frmTkSelect-btnOk_Click", "データセットに失敗しました")

                        End If

                    End If

                End If

            End If

        Catch ex As Exception

            errProc("frmTkSelect-cmdOk_Click", ex.ToString)

        End Try

    End Sub

    '****************************
    '*                          *
    '*    リスト選択状態取得     *
    '*                          *
    '****************************
    Private Function list選択状態() As Boolean

        ' If the tab index is outside 0–2, no branch returns, and the function ends with the
        ' Boolean default False.
        Try

            If tkTab.SelectedIndex = 0 Then

                If kenlist.SelectedIndex = -1 Then

                    Return False

                Else

                    Return True

                End If

            ElseIf tkTab.SelectedIndex = 1 Then

                If kanalist.SelectedIndex = -1 Then

                    Return False

                Else

                    Return True

                End If

            ElseIf tkTab.SelectedIndex = 2 Then

                If tanlist.SelectedIndex = -1 Then

                    Return False

                Else

                    Return True

                End If

            End If

        Catch ex As Exception

            Throw

        End Try

    End Function

    '****************************
    '*                          *
    '*      キャンセル押下時     *
    '*                          *
    '****************************
    Private Sub btnCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCan.Click
        Try
            ' Cancel leaves the slip's fields untouched. It selects all of txtTrCode so the next
            ' typing replaces the old code.
            With frmInpDen.txtTrCode
                .SelectionStart = 0
                .SelectionLength = Len(.Text)

                .Focus()
            End With

            Me.Dispose()
            Exit Sub

        Catch ex As Exception
            errProc("frmTkSelect-cmdCan_Click", ex.ToString)
            Exit Sub

        End Try
    End Sub

    '****************************
    '*                          *
    '*   ダブルクリック時処理    *
    '*                          *
    '****************************
    Private Sub kenlist_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles kenlist.DoubleClick

        ' The same confirm chain as btnOk, but always reads kenlist, whichever tab is active.
        Try

            If kenlist.SelectedIndex <> -1 Then

                If frmInpDen.DenTab.SelectedIndex <= 1 Then

                    If 担当者ExistCheck(Trim(Strings.Left(kenlist.Text, 13))) = True Then

                        If SelVal() = True Then

                            If tkDataSet() = True Then

                                Me.Dispose()

                            Else

                                errProc("frmTkSelect-kenlist_DoubleClick", "データセットに失敗しました")

                            End If

                        End If

                    Else

                        MsgBox("担当者が未登録の為選択できません", vbExclamation + vbOKOnly, "ARTeMiS")
                        Exit Sub

                    End If

                Else


                    If SelVal() = True Then

                        If tkDataSet() = True Then

                            Me.Dispose()

                        Else

                            errProc("frmTkSelect-kenlist_DoubleClick", "データセットに失敗しました")

                        End If

                    End If

                End If

            End If


        Catch ex As Exception
            errProc("frmTkSelect-kenlist_DoubleClick", ex.ToString)
            Exit Sub

        End Try


    End Sub

    ''' <summary>
    ''' The same confirm chain for kanalist. The staff check runs only on the DenTab 0–1 path.
    ''' </summary>
    Private Sub kanalist_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles kanalist.DoubleClick

        Try

            If kanalist.SelectedIndex <> -1 Then

                If frmInpDen.DenTab.SelectedIndex <= 1 Then

                    If 担当者ExistCheck(Trim(Strings.Left(kanalist.Text, 13))) = True Then

                        If SelVal() = True Then

                            If tkDataSet() = True Then

                                Me.Dispose()

                            Else

                                errProc("frmTkSelect-kanalist_DoubleClick", "データセットに失敗しました")

                            End If

                        End If

                    Else

                        MsgBox("担当者が未登録の為選択できません", vbExclamation + vbOKOnly, "ARTeMiS")
                        Exit Sub

                    End If

                Else

                    If SelVal() = True Then

                        If SelVal() = True Then

                            If tkDataSet() = True Then

                                Me.Dispose()

                            Else

                                errProc("frmTkSelect-kanalist_DoubleClick", "データセットに失敗しました")

                            End If

                        End If

                    End If

                End If

            End If


        Catch ex As Exception
            errProc("frmTkSelect-kanalist_DoubleClick", ex.ToString)
            Exit Sub

        End Try

    End Sub

    '****************************
    '*                          *
    '*     担当者ｸﾘｯｸ時処理     *
    '*                          *
    '****************************
    Private Sub tanlist_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tanlist.DoubleClick

        ' The staff check has no DenTab test here, because tkTab_Selecting keeps tab 2 unreachable
        ' when DenTab is above 1.
        Try

            If tanlist.SelectedIndex <> -1 Then

                If 担当者ExistCheck(Trim(Strings.Left(tanlist.Text, 13))) = True Then

                    If SelVal() = True Then

                        If tkDataSet() = True Then

                            Me.Dispose()

                        Else

                            errProc("frmTkSelect-tanlist_DoubleClick", "データセットに失敗しました")

                        End If

                    End If

                Else

                    MsgBox("担当者が未登録の為選択できません", vbExclamation + vbOKOnly, "ARTeMiS")
                    Exit Sub

                End If

            End If

        Catch ex As Exception

            errProc("clstkSelect-e_listTan_DoubleClick", ex.ToString)
            Exit Sub

        End Try

    End Sub

    '****************************
    '*                          *
    '*      リスト内で         *
    '*      キーダウン時       *
    '*                          *
    '****************************
    Private Sub kenlist_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles kenlist.KeyDown

        Try

            If kenlist.SelectedIndex <> -1 Then

                If frmInpDen.DenTab.SelectedIndex <= 1 Then

                    ' Only Enter confirms. Other keys are left to the ListBox's normal navigation.
                    If e.KeyCode = Keys.Enter Then

                        If 担当者ExistCheck(Trim(Strings.Left(kenlist.Text, 13))) = True Then

                            If SelVal() = True Then

                                If tkDataSet() = True Then

                                    Me.Dispose()

                                Else

                                    errProc("frmTkSelect-kenlist_KeyDown", "データセットに失敗しました")

                                End If

                            End If

                        Else

                            MsgBox("担当者が未登録の為選択できません", vbExclamation + vbOKOnly, "ARTeMiS")
                            Exit Sub

                        End If

                    End If

                Else


                    If e.KeyCode = Keys.Enter Then

                        If SelVal() = True Then

                            If SelVal() = True Then

                                If tkDataSet() = True Then

                                    Me.Dispose()

                                Else

                                    errProc("frmTkSelect-kenlist_KeyDown", "データセットに失敗しました")

                                End If

                            End If

                        End If

                    End If

                End If

            End If


        Catch ex As Exception

            errProc("frmTkSelect-kenlist_KeyDown", ex.ToString)
            Exit Sub

        End Try

    End Sub

    Private Sub kanalist_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles kanalist.KeyDown
        Try

            If kanalist.SelectedIndex <> -1 Then

                If frmInpDen.DenTab.SelectedIndex <= 1 Then

                    ' Enter confirms from kanalist with the same chain as the double-click
                    ' handler.
                    If e.KeyCode = Keys.Enter Then

                        If 担当者ExistCheck(Trim(Strings.Left(kanalist.Text, 13))) = True Then

                            If SelVal() = True Then

                                If tkDataSet() = True Then

                                    Me.Dispose()

                                Else

                                    errProc("frmTkSelect-kanalist_KeyDown", "データセットに失敗しました")

                                End If

                            End If

                        Else

                            MsgBox("担当者が未登録の為選択できません", vbExclamation + vbOKOnly, "ARTeMiS")
                            Exit Sub

                        End If

                    End If

                Else

                    If e.KeyCode = Keys.Enter Then

                        If SelVal() = True Then

                            If SelVal() = True Then

                                If tkDataSet() = True Then

                                    Me.Dispose()

                                Else

                                    errProc("frmTkSelect-kanalist_KeyDown", "データセットに失敗しました")

                                End If

                            End If

                        End If

                    End If

                End If

            End If


        Catch ex As Exception

            errProc("frmTkSelect-kanalist_KeyDown", ex.ToString)
            Exit Sub

        End Try

    End Sub

    '****************************
    '*                          *
    '*     リスト内で           *
    '*     キーダウン時         *
    '*                          *
    '****************************
    Private Sub tanlist_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tanlist.KeyDown

        Try

            If tanlist.SelectedIndex <> -1 Then

                ' Enter on the staff list always applies the staff check, as in tanlist_DblClick.
                If e.KeyCode = Keys.Enter Then

                    If 担当者ExistCheck(Trim(Strings.Left(tanlist.Text, 13))) = True Then

                        If SelVal() = True Then

                            If tkDataSet() = True Then

                                Me.Dispose()

                            Else

                                errProc("frmTkSelect-tanlist_KeyDown", "データセットに失敗しました")

                            End If

                        End If

                    Else

                        MsgBox("担当者が未登録の為選択できません", vbExclamation + vbOKOnly, "ARTeMiS")
                        Exit Sub

                    End If
                End If

            End If

        Catch ex As Exception

            errProc("frmTkSelect-e_listTan_KeyDown", ex.ToString)
            Exit Sub

        End Try

    End Sub

    '****************************
    '*                          *
    '*      フリガナコンボ       *
    '*      表示設定処理        *
    '*                          *
    '****************************
    Private Sub kanaSet()

        Dim i As Integer = 0
        Dim strKana() As String = New String() {}

        Try

            'カナデータ設定
            strKana = New String() {"---全て選択---", "ア～オ", "カ～コ", "サ～ソ", _
                                    "タ～ト", "ナ～ノ", "ハ～ホ", "マ～モ", _
                                    "ヤ～ヨ", "ラ～ロ", "ワ～ン"}

            With cmbKana

                'コンボをクリア
                .Items.Clear()

                For i = LBound(strKana) To UBound(strKana)

                    .Items.Add(strKana(i))

                Next

                ' Setting index 0 after Clear fires cmbKana_SelectedIndexChanged, which loads the
                ' whole table in kana order.
                .SelectedIndex = 0
                .Enabled = True

            End With

        Catch ex As Exception
            Throw

        End Try

    End Sub

    '****************************
    '*                          *
    '*    担当者コンボ設定処理   *
    '*                          *
    '****************************
    Private Sub tanCmbSet()

        Dim sqlStr As String = Nothing
        Dim tanArray As New ArrayList
        Dim i As Integer = 0


        Try

            'SQL文設定
            sqlStr = "select * from FS41 order by FS41010"


            'フェッチ処理
            If FETCHCLS.fetchFS41(sqlStr, tanArray) = False Then

                'データが無ければメッセージを表示して
                MsgBox("担当者が未登録です。", vbInformation + vbOKOnly, "得意先選択")
                ' On a failed fetch the combo keeps its previous items and no list load is
                ' triggered.
                Exit Sub

            End If

            With cmbTan

                'コンボをクリア
                .Items.Clear()
                .Items.Add("---全て選択---")

                For i = 0 To tanArray.Count - 1

                    .Items.Add(tanArray.Item(i).FS41010R.PadRight(3) & tanArray.Item(i).FS41030R)

                Next

                ' Selecting entry 0 fires cmbTan_SelectedIndexChanged, which fills tanlist with
                ' every row sorted by staff.
                .SelectedIndex = 0
                .Enabled = True

            End With

        Catch ex As Exception
            Throw

        End Try

    End Sub

    '****************************
    '*                          *
    '*    値のセット            *
    '*                          *
    '****************************
    Private Function SelVal() As Boolean

        ' Resolves the selected entry to its row through the index arrays and copies columns into
        ' the form fields. The code is the trimmed first 13 characters; the name is up to 15
        ' characters from position 14, so longer names are cut in tkName.
        Dim SelList As New ListBox

        Dim idxFT10Cnt As Long = 0
        Dim idxFS41Cnt As Long = 0

        Try

            If tkTab.SelectedIndex = 0 Then

                SelList = kenlist

            ElseIf tkTab.SelectedIndex = 1 Then

                SelList = kanalist

            Else

                SelList = tanlist

            End If

            If frmInpDen.DenTab.SelectedIndex <= 1 Then

                tkCode = Trim(Strings.Left(SelList.Text, 13))
                tkName = Trim(Mid(SelList.Text, 14, 15))

                ' A result of -1 means the code is not in the rows loaded by the most recent
                ' successful listSet.
                idxFT10Cnt = FT10IndexVal(tkCode)

                If idxFT10Cnt = -1 Then

                    MsgBox("得意先が未登録です", vbExclamation + vbOKOnly, "ARTeMiS")

                    ' The code is cleared so a refused pick leaves no partner code behind.
                    tkCode = Nothing

                    Return False

                End If

                ' The partner's staff code FT10020R must exist among the FS41 rows loaded in Load;
                ' otherwise the pick is refused.
                idxFS41Cnt = FS41IndexVal(FT10ArrayList.Item(idxFT10Cnt).FT10020R)

                If idxFS41Cnt = -1 Then

                    MsgBox("担当者が未登録です", vbExclamation + vbOKOnly, "ARTeMiS")

                    tkCode = Nothing

                    Return False

                End If

                tkTanCode = FS41ArrayList.Item(idxFS41Cnt).FS41010R
                tkTanName = FS41ArrayList.Item(idxFS41Cnt).FS41030R

                jyu1 = FT10ArrayList.Item(idxFT10Cnt).FT10090R
                jyu2 = FT10ArrayList.Item(idxFT10Cnt).FT10100R

                ' shimeChar, zeikubSet and strYaku turn the raw FT10 codes into the text shown on
                ' the slip.
                tkDay = shimeChar(FT10ArrayList.Item(idxFT10Cnt).FT10140R)

                tkZei = zeikubSet(FT10ArrayList.Item(idxFT10Cnt).FT10160R)

                yaku = strYaku(FT10ArrayList.Item(idxFT10Cnt).FT10150R)

                tel = FT10ArrayList.Item(idxFT10Cnt).FT10110R

                mail = FT10ArrayList.Item(idxFT10Cnt).FT10130R

                tkKh = FT10ArrayList.Item(idxFT10Cnt).FT10030R
                tkZh = FT10ArrayList.Item(idxFT10Cnt).FT10040R

            Else

                ' The FS10 path has no staff lookup; tkTanCode and tkTanName are not set, and
                ' tkDataSet does not read them here.
                tkCode = Trim(Strings.Left(SelList.Text, 13))
                tkName = Trim(Mid(SelList.Text, 14, 15))

                ' idxFT10Cnt is reused to hold the FS10 row position.
                idxFT10Cnt = FS10IndexVal(tkCode)

                If idxFT10Cnt <> -1 Then

                    jyu1 = FS10ArrayList.Item(idxFT10Cnt).FS10090R
                    jyu2 = FS10ArrayList.Item(idxFT10Cnt).FS10100R

                    tkDay = shimeChar(FS10ArrayList.Item(idxFT10Cnt).FS10140R)

                    tkZei = zeikubSet(FS10ArrayList.Item(idxFT10Cnt).FS10160R)

                    yaku = strYaku(FS10ArrayList.Item(idxFT10Cnt).FS10150R)

                    tel = FS10ArrayList.Item(idxFT10Cnt).FS10110R

                    mail = FS10ArrayList.Item(idxFT10Cnt).FS10130R

                    tkKh = FS10ArrayList.Item(idxFT10Cnt).FS10030R
                    tkZh = FS10ArrayList.Item(idxFT10Cnt).FS10040R

                Else

                    MsgBox("仕入先が未登録です", vbExclamation + vbOKOnly, "ARTeMiS")

                    tkCode = Nothing

                    Return False

                End If

            End If

            Return True

        Catch ex As Exception

            Throw

        End Try

    End Function

    '****************************
    '*                          *
    '*    データセット          *
    '*                          *
    '****************************
    Private Function tkDataSet() As Boolean

        ' Writes the resolved fields into frmInpDen and returns True unless an exception occurs.
        ' Sub-step failures are only reported through errProc and do not change the result.
        Dim tkAdd As String = Nothing
        Dim sqlTan As String = Nothing
        Dim tanArray As New ArrayList

        Try

            With frmInpDen

                .txtTrCode.Text = tkCode
                .txtTrName.Text = tkName

                If .DenTab.SelectedIndex <= 1 Then

                    ' FS41 is fetched again to fill the slip's staff combo; tanSet selects
                    ' tkTanCode in it. If the fetch fails, the combo is left as it was.
                    sqlTan = "select * from FS41 order by FS41010"

                    '担当者コンボ設定
                    If FETCHCLS.fetchFS41(sqlTan, tanArray) = True Then

                        If tanSet(frmInpDen.cmbTanto, tanArray, tkTanCode) = False Then

                            errProc("frmTkSet-tkDataSet", "担当者設定に失敗しました")

                        End If

                    End If

                End If

                'アドレス設定
                tkAdd = jyu1 + jyu2
                ' The address is the two address columns joined without a separator, passed to
                ' tkAdrEdit.
                tkAdrEdit(tkAdd)

                .txtTrShime.Text = tkDay

                .txtTrYaku.Text = yaku

                .txtTrZei.Text = tkZei

                ' DenTab 0 and 2 also set the rounding fields and the tax-rate label, then reload
                ' per-partner prices before focusing the first item-code cell. Index 1 and any
                ' other index only move focus to a remarks control.
                If .DenTab.SelectedIndex = 0 Then

                    .txt売上税端数.Text = tkZh
                    ' The label is syouhiZei's value for the slip date times 100, formatted
                    ' ###0.00. A value of 0.1 gives "(税率;10.00%) " followed by 取引先税端数処理's text for
                    ' tkZh.
                    .txt売上税率.Text = "(税率;" & Format(syouhiZei(denInpDate(), False) * 100, "###0.00") & "%) " & 取引先税端数処理(tkZh)
                    .txt売上金額端数.Text = tkKh

                    If reDispFT47(tkCode) = True Then

                        ' The control is found by name in the page's Controls, so renaming
                        ' uriSyCode1 would break this lookup.
                        .uriPage.Controls("uriSyCode1").Focus()

                    Else

                        errProc("frmTkSelect-tkDataSet", "得意先別単価表示に失敗しました")

                    End If

                ElseIf .DenTab.SelectedIndex = 1 Then

                    .nyuPage.Controls("nyuBikoh1").Focus()

                ElseIf .DenTab.SelectedIndex = 2 Then

                    .txt仕入税端数.Text = tkZh
                    .txt仕入税率.Text = "(税率;" & Format(syouhiZei(denInpDate(), False) * 100, "###0.00") & "%) " & 取引先税端数処理(tkZh)
                    .txt仕入金額端数.Text = tkKh

                    If reDispFS47(tkCode) = True Then

                        .shiPage.Controls("shiSyCode1").Focus()

                    Else

                        errProc("frmTkSelect-tkDataSet", "仕入先別単価表示に失敗しました")

                    End If

                Else

                    .harPage.Controls("harBikoh1").Focus()

                End If

            End With

            Return True

        Catch ex As Exception

            Throw

        End Try

    End Function

    '****************************
    '*                          *
    '*    インデックス取得       *
    '*        FT10              *
    '*                          *
    '****************************
    Private Function FT10IndexVal(ByVal tkKey As String) As Long

        Try

            ' IndexOf compares with Equals, so the key must match the stored FT10010R exactly,
            ' including case and trailing spaces. It returns -1 when the key is absent.
            Return FT10IndexArray.IndexOf(tkKey)

        Catch ex As Exception

            Throw

        End Try

    End Function

    '****************************
    '*                          *
    '*    インデックス取得       *
    '*        FS41              *
    '*                          *
    '****************************
    Private Function FS41IndexVal(ByVal tanKey As String) As Long

        Try

            ' This is an exact-match lookup of a staff code among the FS41 keys loaded in Load,
            ' returning -1 when absent.
            Return FS41IndexArray.IndexOf(tanKey)

        Catch ex As Exception

            Throw

        End Try

    End Function

    '****************************
    '*                          *
    '*    インデックス取得       *
    '*        FS10              *
    '*                          *
    '****************************
    Private Function FS10IndexVal(ByVal tkKey As String) As Long

        Try

            ' This is an exact-match lookup among the FS10 keys from the last successful listSet,
            ' returning -1 when absent.
            Return FS10IndexArray.IndexOf(tkKey)

        Catch ex As Exception

            Throw

        End Try

    End Function


End Class
