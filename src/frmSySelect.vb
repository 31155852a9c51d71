' Lets the user pick a product for one row of the sales or purchase slip on frmInpDen, using four
' tabs: products by code, by kana reading, by classification, or the products linked to the slip's
' trading partner. Each tab fills its list box from FS30 rows through listSet, or, on the fourth
' tab, from FT47 or FS47 rows through listSetLaf. The combo boxes filled by kanaSet and bunSet
' drive the filtered queries through their SelectedIndexChanged handlers. FS30ArrayList and the
' parallel FS30IndexArray are the shared state: each list line starts with a product code padded
' to 13 characters, and a selection cuts that code back out to find its row. OK, double-click or
' Enter runs existBunCode, selSyohin and SyDataSet in that order, writes the values into the
' caller's row controls and disposes the form.
Option Explicit On

Public Class frmSySelect
    ''' <summary>
    ''' SyCode through SyTana hold the chosen product's values. selSyohin fills them from FS30, and
    ''' from FT47 or FS47 for the prices. SyDataSet then copies them into the row's uri or shi
    ''' controls. Assigning Nothing to the Single fields below starts them at 0.
    ''' </summary>
    Private SyCode As String = Nothing  ' 商品コード戻り値
    Private SyName As String = Nothing  ' 商品名
    Private SyKikaku As String = Nothing
    Private SyTani As String = Nothing
    Private syTanka As Single = Nothing
    Private syGenka As Single = Nothing
    Private syZei As String = Nothing
    Private SyTana As String = Nothing
    ''' <summary>
    ''' Set by the Show overload before the form appears. r_intGyoNo is the slip row number, counted
    ''' from 1. r_rightKey and r_focusSw decide which box SyDataSet selects and whether it takes
    ''' focus.
    ''' </summary>
    Private r_intGyoNo As Integer
    Private r_rightKey As Boolean
    Private r_focusSw As Boolean
    ''' <summary>
    ''' Rows of FS30 behind the list that is currently shown. listSet and listSetLaf replace its
    ''' contents, and selSyohin and existBunCode read product values from it by position.
    ''' </summary>
    Private FS30ArrayList As New ArrayList
    ''' <summary>
    ''' Rows fetched for the trading-partner tab: FT47 when the slip is on DenTab 0, FS47 when it is
    ''' on DenTab 2.
    ''' </summary>
    Private FT47ArrayList As New ArrayList
    Private FS47ArrayList As New ArrayList

    ''' <summary>
    ''' Product codes in the same order as FS30ArrayList, rebuilt by indexRestore. Position i here
    ''' names the row at position i there, so FS30IndexArray.IndexOf(code) is the row number of that
    ''' code in FS30ArrayList.
    ''' </summary>
    Private FS30IndexArray As New ArrayList
    Private FT47IndexArray As New ArrayList
    Private FS47IndexArray As New ArrayList

    ''' <summary>
    ''' フォームロードイベント
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub frmSySelect_Load(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SQL As String = Nothing
        Dim sts As Boolean
        Dim iniOpenTab() As String = New String() {}
        Dim i As Long
        Dim iniValue As String

        i = 0
        ' Reads the OPENTAB key from artemis_sys.ini in the application folder. When no saved tab
        ' choice applies, one of the four tab captions compared below chooses the starting tab.
        iniValue = IniFileRead("ARTeMiS", "OPENTAB", "", filePathName(GetAppPath(), "artemis_sys.ini"))

        Try
            Me.FormBorderStyle = FormBorderStyle.FixedSingle  ' フォームのサイズ変更を出来ないようにする
            ' Both combos start empty and disabled. kanaSet or bunSet fills and enables them when
            ' their tab is opened.
            With cmbKana
                .Items.Clear()
                .Enabled = False
            End With
            With cmbBun
                .Items.Clear()
                .Enabled = False
            End With
            ' 20140112 tab selectedindexchange event
            If chkSy = True Then
                ' The handler is detached while the saved tab is restored, so
                ' syTab_SelectedIndexChanged does not run here. The combo for that tab is then
                ' filled once by the direct kanaSet or bunSet call below. Setting the combo's
                ' SelectedIndex in those methods still fires the combo's own handler, which loads
                ' the list.
                RemoveHandler syTab.SelectedIndexChanged, AddressOf Me.syTab_SelectedIndexChanged
                syTab.SelectedIndex = selSy
                AddHandler syTab.SelectedIndexChanged, AddressOf Me.syTab_SelectedIndexChanged
                ' A saved selSy of 0 needs no combo; kenlist is filled by listSet further down.
                If selSy = 1 Then
                    kanaSet()
                ElseIf selSy = 2 Or selSy = 3 Then
                    bunSet()
                End If
            ElseIf iniValue = "コード順" Then
                ' The handler stays attached here. A change away from the current tab raises
                ' syTab_SelectedIndexChanged, which loads that tab, and the query built below
                ' loads it once more.
                syTab.SelectedIndex = 0
            ElseIf iniValue = "カナ順" Then
                syTab.SelectedIndex = 1
            ElseIf iniValue = "分類順" Then
                syTab.SelectedIndex = 2
            ElseIf iniValue = "取引先順" Then
                syTab.SelectedIndex = 3
            End If
            ' end
            chkTab.Checked = chkSy

            ' ORDER BY columns for tabs 0 to 2, indexed by syTab.SelectedIndex. For example, tab 2
            ' gives "select * from FS30 order by FS30020,FS30010". Tab 3 never indexes this array
            ' because it takes the other branch.
            iniOpenTab = New String() {"FS30010", "FS30040", "FS30020,FS30010"}
            ' 納品書、返品書入力画面の選択時は種別で変更
            ' 取引先順

            If syTab.SelectedIndex = 3 Then
                ' The partner tab reads FT47 for a sales slip (DenTab 0) and FS47 for a purchase
                ' slip (DenTab 2), filtered by the partner code in txtTrCode with single quotes
                ' doubled. For any other DenTab, SQL stays Nothing; listSetLaf then loads FS30 and
                ' leaves tklist untouched.
                If frmInpDen.DenTab.SelectedIndex = 0 Then
                    SQL = SQL & "select * from FT47 where FT47010 = '"
                    SQL = SQL & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "'"
                    SQL = SQL & " order by FT47030,FT47020"
                ElseIf frmInpDen.DenTab.SelectedIndex = 2 Then
                    SQL = SQL & "select * from FS47 where FS47010 = '"
                    SQL = SQL & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "'"
                    SQL = SQL & " order by FS47030,FS47020"
                End If
                ' listSetLaf and listSet both set their result to True at the start and never to
                ' False, so sts is True unless they throw.
                sts = listSetLaf(SQL)
            Else
                SQL = "select * from FS30 order by " & iniOpenTab(syTab.SelectedIndex)
                sts = listSet(SQL)
            End If
            '得意先台帳に変更
            If sts = True Then
                ' The fourth tab's caption is renamed only when at least one list was filled. It
                ' reads 得意先台帳 for a sales slip and 仕入先台帳 for a purchase slip.
                If Not kenlist.Items.Count = 0 Or Not kanalist.Items.Count = 0 _
                    Or Not bunlist.Items.Count = 0 Or Not tklist.Items.Count = 0 Then
                    If frmInpDen.DenTab.SelectedIndex = 0 Then
                        Me.syTab.TabPages.Item(3).Text = "得意先台帳"
                    ElseIf frmInpDen.DenTab.SelectedIndex = 2 Then
                        Me.syTab.TabPages.Item(3).Text = "仕入先台帳"
                    End If
                End If
            End If
            ' Rebuilds FS30IndexArray from whatever FS30ArrayList now holds, so the code lookups
            ' match the rows behind the list on screen.
            indexRestore()
        Catch ex As Exception
            errProc("frmSySelect_Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' フォーム受け渡し処理
    ''' </summary>
    Public Overloads Sub Show(ByVal intGyoNo As Integer, _
                    Optional ByVal rightKey As Boolean = False, _
                    Optional ByVal focusSw As Boolean = False)
        Try
            ' Row numbers start at 1. SyDataSet and SyFocusSet use r_intGyoNo as it is in control
            ' names such as "uriSyCode3", and r_intGyoNo - 1 as the index into SaveSyCode and
            ' SaveSu.
            r_intGyoNo = intGyoNo
            ' r_rightKey decides in SyDataSet whether the name box or the quantity box receives
            ' the selection and focus.
            r_rightKey = rightKey
            r_focusSw = focusSw 'focusswが契約番号、パレット番号に飛ぶかどうか　true:飛ばない
            ' Calls the base Show, which raises Load and Shown on first display. The r_ fields are
            ' therefore already set when those handlers and the later selection code run.
            Me.Show()

        Catch ex As Exception
            errProc("frmSySelect_Show", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 表示後イベント
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    ''' <remarks>フォーカスを移動する</remarks>
    Private Sub frmSySelect_Shown(ByVal sender As System.Object, _
                         ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' Only kenlist is checked and selected here, whichever tab is open. An empty list is
            ' left alone because Select on it would give the user nothing to move through.
            If kenlist.Items.Count = 0 Then
            Else
                kenlist.Select()
            End If
        Catch ex As Exception
            errProc("frmSySelect_Shown", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' リストボックス表示処理
    ''' </summary>
    ''' <param name="strSQL">SQL文</param>
    ''' <returns>True,False</returns>
    Private Function listSet(ByVal strSQL As String) As Boolean
        Dim i As Long = 0
        Try
            ' The result is True unless an exception is rethrown. Callers test it, but an empty
            ' query ends in the Else branch below, not in a False result.
            listSet = True
            ' 該当結果有りの場合はtrue
            If fetchFS30(strSQL, FS30ArrayList) = True Then
                indexRestore()
                If syTab.SelectedIndex = 0 Then
                    With kenlist 'タブコントロールのページコード選択
                        .Items.Clear()  '内容クリア
                        .BeginUpdate()  '表示更新開始
                        For i = 0 To FS30ArrayList.Count - 1
                            ' The code is padded to 13 characters so every caller can recover it
                            ' with Trim(Left(text, 13)). For example, "A12" becomes "A12" plus 10
                            ' spaces followed by the name, and Left then Trim give "A12" back.
                            ' This round trip holds for codes of up to 13 characters.
                            .Items.Add(FS30ArrayList.Item(i).FS30010R.PadRight(13) & FS30ArrayList.Item(i).FS30030R)    ' 商品コード+商品名
                        Next
                        .EndUpdate()    ' 表示更新終了
                        ' Selects the first line so Enter or OK acts at once without a click.
                        .SelectedIndex = 0  'リストの選択を最初に
                    End With
                ElseIf syTab.SelectedIndex = 1 Then
                    With kanalist 'タブコントロールのページかな選択
                        .Items.Clear()  '内容クリア
                        .BeginUpdate()  '表示更新開始
                        For i = 0 To FS30ArrayList.Count - 1
                            .Items.Add(FS30ArrayList.Item(i).FS30010R.PadRight(13) & FS30ArrayList.Item(i).FS30030R)    ' 商品コード+商品名
                        Next
                        .EndUpdate()    ' 表示更新終
                        .SelectedIndex = 0  'リストの選択を最初に
                    End With
                Else
                    With bunlist 'タブコントロールのページ分類選択
                        .Items.Clear()  '内容クリア
                        .BeginUpdate()  '表示更新開始
                        For i = 0 To FS30ArrayList.Count - 1
                            .Items.Add(FS30ArrayList.Item(i).FS30010R.PadRight(13) & FS30ArrayList.Item(i).FS30030R)    ' 商品コード+商品名
                        Next
                        .EndUpdate()    ' 表示更新終
                        .SelectedIndex = 0  'リストの選択を最初に
                    End With
                End If
            Else
                ' When the query returns nothing, only the active tab's list is cleared. The other
                ' lists keep their lines, and FS30ArrayList is left as fetchFS30 returned it.
                If syTab.SelectedIndex = 0 Then
                    kenlist.Items.Clear()
                ElseIf syTab.SelectedIndex = 1 Then
                    kanalist.Items.Clear()
                ElseIf syTab.SelectedIndex = 2 Then
                    bunlist.Items.Clear()
                Else
                    tklist.Items.Clear()
                End If
            End If
        Catch ex As Exception
            ' Rethrow keeps the original exception for the caller's Catch. Load and
            ' syTab_SelectedIndexChanged pass it to errProc.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' リストボックス表示処理
    ''' </summary>
    ''' <param name="strSQL">SQL文</param>
    ''' <returns>True,False</returns>
    Private Function listSetLaf(ByVal strSQL As String) As Boolean
        ' This local list shadows the field of the same name. The rows fetched here supply
        ' names for tklist and are then given to the field FS30ArrayList, and FS30IndexArray
        ' is rebuilt from them.
        Dim FS30ArrayList As New ArrayList
        ' Product codes from FS30, used to find the position of an FT47 or FS47 product in
        ' FS30ArrayList and so its name.
        Dim BunIndexArray As New ArrayList

        Dim sSQL As String = Nothing
        Dim index As Long = 0
        Dim i As Integer = 0

        Try
            listSetLaf = True
            ' All of FS30 is loaded by code, whatever strSQL filters. A product code from any
            ' partner row can then be matched to its FS30 row.
            sSQL = "select * from FS30 order by FS30010"
            ' 該当結果有りの場合はtrue
            If fetchFS30(sSQL, FS30ArrayList) = True Then
                ' Handing the rows to the field lets selSyohin and existBunCode look up
                ' partner-tab codes in the same FS30 rows that supplied the names.
                Me.FS30ArrayList = FS30ArrayList
                indexRestore()
                BunIndexArray.Clear()
                For i = 0 To FS30ArrayList.Count - 1
                    BunIndexArray.Add(FS30ArrayList.Item(i).FS30010R) 'FS30FS30010の取得
                Next
                ' On a sales slip, strSQL is an FT47 query. On a purchase slip (DenTab 2), it is
                ' an FS47 query. For any other DenTab, tklist is not changed.
                If frmInpDen.DenTab.SelectedIndex = 0 Then
                    '得意先
                    If fetchFT47(strSQL, FT47ArrayList) = True Then
                        ' 作業用インデックス用に使用
                        For i = 0 To FT47ArrayList.Count - 1
                            ' Appends each fetched product code to FT47IndexArray. Nothing in this
                            ' method clears that array first.
                            FT47IndexArray.Add(FT47ArrayList.Item(i).FT47020R)
                        Next
                        With tklist 'タブコントロールのページcmbTk選択
                            .Items.Clear()  '内容クリア
                            .BeginUpdate()  '表示更新開始
                            For i = 0 To FT47ArrayList.Count - 1
                                ' Example: if an FT47 row names product "B7" and "B7" sits at
                                ' position 4 of FS30ArrayList, the line is "B7" padded to 13 plus
                                ' the name of row 4. A code missing from FS30 shows without a
                                ' name, and existBunCode later returns False for it, so it cannot
                                ' be chosen.
                                index = BunIndexArray.IndexOf(FT47ArrayList.Item(i).FT47020R)
                                If index <> -1 Then ' 該当有り
                                    .Items.Add(FT47ArrayList.Item(i).FT47020R.PadRight(13) _
                                    & FS30ArrayList.Item(index).FS30030R)
                                Else    ' 該当なしの場合は国産フラグの変更がある場合(011111)
                                    .Items.Add(FT47ArrayList.Item(i).FT47020R.PadRight(13))
                                End If
                            Next
                            .EndUpdate()    ' 表示更新終了
                            ' Selects the first line of the partner list, as listSet does for the
                            ' other tabs.
                            .SelectedIndex = 0  'リストの選択を最初に
                        End With
                    Else
                        ' With no partner rows, tklist is emptied so lines from an earlier partner
                        ' or classification do not remain.
                        tklist.Items.Clear()
                    End If
                ElseIf frmInpDen.DenTab.SelectedIndex = 2 Then
                    '仕入先

                    If fetchFS47(strSQL, FS47ArrayList) = True Then
                        ' 作業用インデックス用に使用
                        For i = 0 To FS47ArrayList.Count - 1
                            ' Purchase side of the same steps: FS47 rows are matched to FS30 by
                            ' their product code FS47020R.
                            FS47IndexArray.Add(FS47ArrayList.Item(i).FS47020R)
                        Next
                        With tklist 'タブコントロールのページcmbTk選択
                            .Items.Clear()  '内容クリア
                            .BeginUpdate()  '表示更新開始
                            For i = 0 To FS47ArrayList.Count - 1
                                ' Same lookup as the FT47 loop. A line gets a name only when its
                                ' FS47 product code appears among the FS30 codes.
                                index = BunIndexArray.IndexOf(FS47ArrayList.Item(i).FS47020R)
                                If index <> -1 Then ' 該当有り
                                    .Items.Add(FS47ArrayList.Item(i).FS47020R.PadRight(13) _
                                    & FS30ArrayList.Item(index).FS30030R)
                                Else    ' 該当なしの場合は国産フラグの変更がある場合(011111)
                                    .Items.Add(FS47ArrayList.Item(i).FS47020R.PadRight(13))
                                End If
                            Next
                            .EndUpdate()    ' 表示更新終了
                            .SelectedIndex = 0  'リストの選択を最初に
                        End With
                    Else
                        tklist.Items.Clear()
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' チェックボックス
    ''' 　クリックイベント
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    ''' <remarks>
    ''' 　前回クリック時の選択した項目を保持する
    ''' </remarks>
    Private Sub chkTab_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles chkTab.Click
        Try
            ' chkSy and selSy are read by frmSySelect_Load, so a checked box reopens the form on
            ' the tab open now. Unchecking stores tab 0 and falls back to the OPENTAB setting.
            chkSy = chkTab.Checked
            If chkTab.Checked = True Then
                selSy = syTab.SelectedIndex
            Else
                selSy = 0
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' syTab　keydonw
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub syTab_KeyDown(ByVal sender As System.Object, _
                              ByVal e As System.Windows.Forms.KeyEventArgs) _
                              Handles syTab.KeyDown
        Try
            ' Right moves 0→1→2→3→0 and Left moves the other way. Any index other than 0, 1 or 2
            ' counts as tab 3. Each assignment raises syTab_SelectedIndexChanged, which loads the
            ' new tab.
            If e.KeyCode = Keys.Right Then
                If syTab.SelectedIndex = 0 Then
                    syTab.SelectedIndex = 1
                Else
                    If syTab.SelectedIndex = 1 Then
                        syTab.SelectedIndex = 2
                    ElseIf syTab.SelectedIndex = 2 Then
                        syTab.SelectedIndex = 3
                    Else
                        syTab.SelectedIndex = 0
                    End If
                End If
            ElseIf e.KeyCode = Keys.Left Then
                If syTab.SelectedIndex = 0 Then
                    syTab.SelectedIndex = 3
                Else
                    If syTab.SelectedIndex = 1 Then
                        syTab.SelectedIndex = 0
                    ElseIf syTab.SelectedIndex = 2 Then
                        syTab.SelectedIndex = 1
                    Else
                        syTab.SelectedIndex = 2
                    End If
                End If
            End If
        Catch ex As Exception
            errProc("frmsySelect-syTab_KeyDown", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' タブ選択イベント
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub syTab_SelectedIndexChanged(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) _
                                           Handles syTab.SelectedIndexChanged
        Dim SQL As String = Nothing
        Try
            ' Tab 0 has no combo, so it queries FS30 directly.
            If syTab.SelectedIndex = 0 Then ' コード
                SQL = "select * from FS30 order by FS30010"
                ' リスト表示
                If listSet(SQL) = True Then
                    If kenlist.Items.Count = 0 Then
                    Else
                        kenlist.Select()
                    End If
                Else
                    errProc("frmSySelect-SyTab_SelectedIndexChanged", "リスト表示に失敗しました。")
                End If
            ElseIf syTab.SelectedIndex = 1 Then ' フリカナ
                ' kanaSet sets cmbKana to its first entry. That raises
                ' cmbKana_SelectedIndexChanged, which fills kanalist with every product ordered by
                ' FS30040 before focus moves here.
                kanaSet()
                kanalist.Focus()
            Else    ' 分類検索
                ' bunSet fills cmbBun on tab 2 or cmbTk on tab 3. Selecting the combo's first
                ' entry raises that combo's handler, which loads bunlist through listSet or tklist
                ' through listSetLaf.
                bunSet()
                If syTab.SelectedIndex = 2 Then
                    bunlist.Focus()
                Else
                    tklist.Focus()
                End If
            End If
            ' Keeps the saved tab current while the checkbox is on, so the next Load restores the
            ' tab the user left.
            If chkTab.Checked = True Then
                selSy = syTab.SelectedIndex
            Else
                selSy = 0
            End If
        Catch ex As Exception
            errProc("frmsySelect-syTab_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' フリガナコンボボックスイベント
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub cmbKana_SelectedIndexChanged(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs) _
                                             Handles cmbKana.SelectedIndexChanged
        Dim SQL As String = Nothing
        Dim kanaArray() As String = New String() {}
        Try
            ' Upper bounds for the kana ranges in kanaSet. cmbKana entry n (1 to 10) uses
            ' kanaArray(n - 1), the first character of the next range.
            kanaArray = New String() {"カ", "サ", "タ", "ナ", "ハ", "マ", "ヤ", "ラ", "ワ", "ン"}
            ' SelectedIndex is -1 when kanaSet clears the items, so that event is ignored.
            If cmbKana.SelectedIndex = -1 Then
                Exit Sub
            End If
            ' Entry 0 is 全て選択 and lists every product ordered by reading.
            If cmbKana.SelectedIndex = 0 Then
                SQL = "select * from FS30"
                SQL = SQL & " order by FS30040"
            Else
                ' Example: entry 2 "カ～コ" gives "where FS30040 between 'カ' and 'サ'", where 'カ' is
                ' its first character and 'サ' is kanaArray(1). Entry 10 "ワ～ン" gives 'ワ' and 'ン'.
                SQL = "select * from FS30 where FS30040 between "
                SQL = SQL & "'" & Microsoft.VisualBasic.Left(cmbKana.Text, 1) & "'"
                SQL = SQL & " and '" & kanaArray(cmbKana.SelectedIndex - 1) & "'"
                SQL = SQL & " order by FS30040"
            End If
            If listSet(SQL) = True Then
                If kanalist.Items.Count = 0 Then
                Else
                    kanalist.Focus()
                End If
            Else
                errProc("frmSySelect-cmbKana_SelectedIndexChanged", "リスト表示に失敗しました。")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' 分類コンボボックスイベント
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub cmbBun_SelectedIndexChanged(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles cmbBun.SelectedIndexChanged
        Dim SQL As String = Nothing
        Try
            If cmbBun.SelectedIndex = -1 Then
                Exit Sub
            End If
            ' Entry 0 lists all products grouped by classification, the same order Load uses for
            ' tab 2.
            If cmbBun.SelectedIndex = 0 Then
                SQL = "select * from FS30"
                SQL = SQL & " order by FS30020,FS30010"
            Else
                SQL = "select * from FS30"
                SQL = SQL & " where FS30020 = '"
                ' bunSet pads each classification code to 3 characters before its name, so the
                ' first 3 characters, trimmed, give the code back. For example, "01 " plus a name
                ' yields "01".
                SQL = SQL & Trim(Microsoft.VisualBasic.Left(cmbBun.Text, 3)) & "'"
                SQL = SQL & " order by FS30020,FS30010"
            End If
            If listSet(SQL) = True Then
                If bunlist.Items.Count = 0 Then
                Else
                    bunlist.Focus()
                End If
            Else
                errProc("frmSySelect-cmbBun_SelectedIndexChanged", "リスト表示に失敗しました。")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 取引先区分コンボボックスイベント
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub cmbTk_SelectedIndexChanged(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) _
                                           Handles cmbTk.SelectedIndexChanged
        Dim SQL As String = Nothing
        Try
            ' 納品書、返品書入力画面の場合取引先の値をしようする
            If cmbTk.SelectedIndex = -1 Then
                ' Index -1 comes from bunSet clearing cmbTk, so that event is skipped.
                Exit Sub
            End If
            ' 納品書、返品書入力画面の場合取引先の値をしようする
            If frmInpDen.DenTab.SelectedIndex = 0 Then
                ' Entry 0 lists all of the partner's products. Other entries add an FT47030 filter
                ' built from the classification code in the combo's first 3 characters, the same
                ' way cmbBun does.
                If cmbTk.SelectedIndex = 0 Then
                    SQL = SQL & "select * from FT47 where FT47010 = '"
                    SQL = SQL & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "'"
                    SQL = SQL & " order by FT47030,FT47020"

                Else
                    SQL = SQL & "select * from FT47 where FT47010 = '"
                    SQL = SQL & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "'"
                    SQL = SQL & " and FT47030 = '"
                    SQL = SQL & Trim(Microsoft.VisualBasic.Left(cmbTk.Text, 3)) & "'"
                    SQL = SQL & " order by FT47030,FT47020"
                End If
            ElseIf frmInpDen.DenTab.SelectedIndex = 2 Then
                ' The same two queries for a purchase slip, against FS47. If DenTab is neither 0
                ' nor 2, SQL stays Nothing.
                If cmbTk.SelectedIndex = 0 Then
                    SQL = SQL & "select * from FS47 where FS47010 = '"
                    SQL = SQL & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "'"
                    SQL = SQL & " order by FS47030,FS47020"

                Else
                    SQL = SQL & "select * from FS47 where FS47010 = '"
                    SQL = SQL & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "'"
                    SQL = SQL & " and FS47030 = '"
                    SQL = SQL & Trim(Microsoft.VisualBasic.Left(cmbTk.Text, 3)) & "'"
                    SQL = SQL & " order by FS47030,FS47020"
                End If
            End If
            ' listSetLaf rebuilds tklist and also replaces FS30ArrayList with all of FS30, so
            ' later lookups by code see every product.
            If listSetLaf(SQL) = True Then
                If tklist.Items.Count = 0 Then
                Else
                    tklist.Focus()
                End If
            Else
                errProc("frmSySelect-cmbTk_Click", "リスト表示に失敗しました。")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' OKボタン処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub btnOk_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles btnOk.Click
        Dim strSyCode As String = Nothing
        Try
            ' Reads the code from the list on the active tab. With no line selected, OK does
            ' nothing.
            If syTab.SelectedIndex = 0 Then
                If kenlist.SelectedIndex = -1 Then
                    Exit Sub
                Else
                    strSyCode = Trim(Microsoft.VisualBasic.Left(kenlist.Text, 13))
                End If
            ElseIf syTab.SelectedIndex = 1 Then
                If kanalist.SelectedIndex = -1 Then
                    Exit Sub
                Else
                    strSyCode = Trim(Microsoft.VisualBasic.Left(kanalist.Text, 13))
                End If
            ElseIf syTab.SelectedIndex = 2 Then
                If bunlist.SelectedIndex = -1 Then
                    Exit Sub
                Else
                    strSyCode = Trim(Microsoft.VisualBasic.Left(bunlist.Text, 13))
                End If
            Else
                If tklist.SelectedIndex = -1 Then
                    Exit Sub
                Else
                    strSyCode = Trim(Microsoft.VisualBasic.Left(tklist.Text, 13))
                End If
            End If
            ' 分類マスタの登録チェック　国産対応の為見送り
            If existBunCode(strSyCode) = True Then

                ' existBunCode has already confirmed the code is in FS30IndexArray and its
                ' classification is in 分類ExistCheckData, so the FS30 lookups in selSyohin find a
                ' row. The form is disposed only when both steps return True; otherwise errProc
                ' reports the failed step and the form stays open.
                If selSyohin() = True Then
                    If SyDataSet() = True Then
                        Me.Dispose()
                    Else
                        errProc("frmSySelect-btnOk_Click", "商品データ表示に失敗しました")
                    End If
                Else
                    errProc("frmSySelect-btnOk_Click", "商品選択に失敗しました")
                End If
            Else
                MsgBox("分類データが未登録の為選択できません", _
                                      MsgBoxStyle.Exclamation, _
                                      "ARTeMiS")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' キャンセルボタン押下時
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub btnCan_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles btnCan.Click
        Try
            ' Puts focus back on the product-code box of the calling row before the form is
            ' disposed, so the user can open the search again from there.
            If SyFocusSet() = True Then
                Me.Dispose()
            Else
                errProc("frmSySelect-btnCan_Click", "フォーカスセットに失敗しました")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' コードリスト　ダブルクリック
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub kenlist_DoubleClick(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles kenlist.DoubleClick
        Try
            '分類コードの存在チェックを行う
            If kenlist.SelectedIndex <> -1 Then
                ' 分類マスタの登録チェック　国産対応の為見送り
                If existBunCode(Trim(Microsoft.VisualBasic.Left(kenlist.Text, 13))) = True Then
                    ' Same chain as btnOk. The code checked here comes from kenlist, and selSyohin
                    ' reads it again from the active tab's list, which is kenlist while this list
                    ' is visible.
                    If selSyohin() = True Then
                        If SyDataSet() = True Then
                            Me.Dispose()
                        Else
                            errProc("frmSySelect-kenlist_DoubleClick", _
                                              "商品データ表示に失敗しました")
                        End If
                    Else
                        errProc("frmSySelect-kenlist_DoubleClick", _
                                          "商品選択に失敗しました")
                    End If
                Else
                    MsgBox("分類データが未登録の為選択できません", _
                                          MsgBoxStyle.Exclamation, _
                                          "ARTeMiS")
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' フリガナリスト　ダブルクリック
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub kanalist_DoubleClick(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles kanalist.DoubleClick
        Try
            '分類コードの存在チェックを行う
            If kanalist.SelectedIndex <> -1 Then
                ' 分類マスタの登録チェック　国産対応の為見送り。
                If existBunCode(Trim(Microsoft.VisualBasic.Left(kanalist.Text, 13))) = True Then
                    ' Same selection chain as btnOk, for the reading tab.
                    If selSyohin() = True Then
                        If SyDataSet() = True Then
                            Me.Dispose()
                        Else
                            errProc("frmSySelect-kanalist_DoubleClick", _
                                              "商品データ表示に失敗しました")
                        End If
                    Else
                        errProc("frmSySelect-kanalist_DoubleClick", _
                                          "商品選択に失敗しました")
                    End If
                Else
                    MsgBox("分類データが未登録の為選択できません", _
                                          MsgBoxStyle.Exclamation, _
                                          "ARTeMiS")
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 分類リスト　ダブルクリック
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub bunlist_DoubleClick(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles bunlist.DoubleClick
        Try
            '分類コードの存在チェックを行う
            If bunlist.SelectedIndex <> -1 Then
                ' 分類マスタの登録チェック　国産対応の為見送り
                If existBunCode(Trim(Microsoft.VisualBasic.Left(bunlist.Text, 13))) = True Then
                    ' Same selection chain as btnOk, for the classification tab.
                    If selSyohin() = True Then
                        If SyDataSet() = True Then
                            Me.Dispose()
                        Else
                            errProc("frmSySelect-bunlist_DoubleClick", _
                                              "商品データ表示に失敗しました")
                        End If
                    Else
                        errProc("frmSySelect-bunlist_DoubleClick", _
                                          "商品選択に失敗しました")
                    End If
                Else
                    MsgBox("分類データが未登録の為選択できません", _
                                          MsgBoxStyle.Exclamation, _
                                          "ARTeMiS")
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' 取引先リスト　ダブルクリック
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub tklist_DoubleClick(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles tklist.DoubleClick
        Try
            '分類コードの存在チェックを行う
            If tklist.SelectedIndex <> -1 Then
                ' 分類マスタの登録チェック　国産対応の為見送り
                If existBunCode(Trim(Microsoft.VisualBasic.Left(tklist.Text, 13))) = True Then
                    ' Same selection chain as btnOk. Partner lines whose code is not in FS30 fail
                    ' existBunCode and show the message box instead.
                    If selSyohin() = True Then
                        If SyDataSet() = True Then
                            Me.Dispose()
                        Else
                            errProc("frmSySelect-tklist_DoubleClick", _
                                              "商品データ表示に失敗しました")
                        End If
                    Else
                        errProc("frmSySelect-tklist_DoubleClick", _
                                          "商品選択に失敗しました")
                    End If
                Else
                    MsgBox("分類データが未登録の為選択できません", _
                                          MsgBoxStyle.Exclamation, _
                                          "ARTeMiS")
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' コードリスト　エンターキー押下時
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub kenlist_KeyDown(ByVal sender As System.Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) Handles kenlist.KeyDown
        Try
            ' Only Enter selects. Other keys keep their normal list-box behaviour, such as moving
            ' the selection.
            If e.KeyCode = Keys.Enter Then
                '分類コードの存在チェックを行う
                If kenlist.SelectedIndex <> -1 Then
                    ' 分類マスタの登録チェック　国産対応の為見送り
                    If existBunCode(Trim(Microsoft.VisualBasic.Left(kenlist.Text, 13))) = True Then
                        If selSyohin() = True Then
                            If SyDataSet() = True Then
                                Me.Dispose()
                            Else
                                errProc("frmSySelect-kenlist_KeyDown", _
                                                    "商品データ表示に失敗しました")
                            End If
                        Else
                            errProc("frmSySelect-kenlist_KeyDown", _
                                                "商品選択に失敗しました")
                        End If
                    Else
                        MsgBox("分類データが未登録の為選択できません", _
                                              MsgBoxStyle.Exclamation, _
                                              "ARTeMiS")
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' フリガナリスト　エンターキー押下時
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub kanalist_KeyDown(ByVal sender As System.Object, _
                                 ByVal e As System.Windows.Forms.KeyEventArgs) Handles kanalist.KeyDown
        Try
            ' Enter on the reading list runs the same chain as a double-click.
            If e.KeyCode = Keys.Enter Then
                '分類コードの存在チェックを行う
                If kanalist.SelectedIndex <> -1 Then
                    ' 分類マスタの登録チェック　国産対応の為見送り
                    If existBunCode(Trim(Microsoft.VisualBasic.Left(kanalist.Text, 13))) = True Then
                        If selSyohin() = True Then
                            If SyDataSet() = True Then
                                Me.Dispose()
                            Else
                                errProc("frmSySelect-kanalist_KeyDown", _
                                                    "商品データ表示に失敗しました")
                            End If
                        Else
                            errProc("frmSySelect-kanalist_KeyDown", _
                                                "商品選択に失敗しました")
                        End If
                    Else
                        MsgBox("分類データが未登録の為選択できません", _
                                              MsgBoxStyle.Exclamation, _
                                              "ARTeMiS")
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 分類リスト　エンターキー押下時
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub bunlist_KeyDown(ByVal sender As System.Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) Handles bunlist.KeyDown
        Try
            ' Enter on the classification list runs the same chain as a double-click.
            If e.KeyCode = Keys.Enter Then
                '分類コードの存在チェックを行う
                If bunlist.SelectedIndex <> -1 Then
                    ' 分類マスタの登録チェック　国産対応の為見送り
                    If existBunCode(Trim(Microsoft.VisualBasic.Left(bunlist.Text, 13))) = True Then
                        If selSyohin() = True Then
                            If SyDataSet() = True Then
                                Me.Dispose()
                            Else
                                errProc("frmSySelect-bunlist_KeyDown", _
                                                    "商品データ表示に失敗しました")
                            End If
                        Else
                            errProc("frmSySelect-bunlist_KeyDown", _
                                                "商品選択に失敗しました")
                        End If
                    Else
                        MsgBox("分類データが未登録の為選択できません", _
                                              MsgBoxStyle.Exclamation, _
                                              "ARTeMiS")
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 取引先リスト　エンターキー押下時
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントオブジェクト</param>
    Private Sub tklist_KeyDown(ByVal sender As System.Object, _
                               ByVal e As System.Windows.Forms.KeyEventArgs) Handles tklist.KeyDown
        Try
            ' Enter on the partner list runs the same chain as a double-click.
            If e.KeyCode = Keys.Enter Then
                '分類コードの存在チェックを行う
                If tklist.SelectedIndex <> -1 Then
                    ' 分類マスタの登録チェック　国産対応の為見送り
                    If existBunCode(Trim(Microsoft.VisualBasic.Left(tklist.Text, 13))) = True Then
                        If selSyohin() = True Then
                            If SyDataSet() = True Then
                                Me.Dispose()
                            Else
                                errProc("frmSySelect-tklist_KeyDown", _
                                                    "商品データ表示に失敗しました")
                            End If
                        Else
                            errProc("frmSySelect-tklist_KeyDown", _
                                                "商品選択に失敗しました")
                        End If
                    Else
                        MsgBox("分類データが未登録の為選択できません", _
                                              MsgBoxStyle.Exclamation, _
                                              "ARTeMiS")
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' フリガナコンボボックスセット
    ''' </summary>
    Private Sub kanaSet()
        Dim i As Integer
        Dim kanaArray() As String = New String() {}
        i = 0
        Try
            ' 取得例）ア～オ
            kanaArray = New String() {"---全て選択---", "ア～オ", "カ～コ", _
                                 "サ～ソ", "タ～ト", "ナ～ノ", "ハ～ホ", _
                                 "マ～モ", "ヤ～ヨ", "ラ～ロ", "ワ～ン"}
            ' The order of these entries is tied to the kanaArray in
            ' cmbKana_SelectedIndexChanged. Entry n (1 to 10) uses its first character as the
            ' lower bound and kanaArray(n - 1) as the upper bound. Any row added, removed or moved here
            ' must be matched there.
            With cmbKana
                ' Clearing sets SelectedIndex to -1, which cmbKana_SelectedIndexChanged ignores.
                .Items.Clear()
                For i = LBound(kanaArray) To UBound(kanaArray)
                    .Items.Add(kanaArray(i))
                Next
                ' Moving from -1 to 0 raises cmbKana_SelectedIndexChanged, which loads kanalist
                ' with all products. The combo is enabled only after it has entries.
                .SelectedIndex = 0
                .Enabled = True
            End With
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 分類コンボボックスセット
    ''' </summary>
    Private Sub bunSet()
        Dim SQL As String = Nothing
        Dim bunruiArray As New ArrayList
        Dim i As Integer
        Dim cmbBunType As New ComboBox  ' ローカル変数

        SQL = Nothing
        i = 0
        Try
            ' FS40 supplies the classification codes and names for both the classification combo
            ' and the partner combo.
            SQL = "select * from FS40 order by FS40010"
            If fetchFS40(SQL, bunruiArray) = True Then
                ' cmbBunType starts as a new unattached ComboBox. On a tab other than 2 or 3 that
                ' instance is the one filled, and neither form combo changes.
                If syTab.SelectedIndex = 2 Then
                    cmbBunType = cmbBun
                ElseIf syTab.SelectedIndex = 3 Then
                    cmbBunType = cmbTk
                End If
                With cmbBunType
                    .Items.Clear()
                    .Items.Add("---全て選択---")
                    For i = 0 To bunruiArray.Count - 1
                        ' PadRight(3) fixes the code width, which cmbBun_SelectedIndexChanged and
                        ' cmbTk_SelectedIndexChanged rely on with Trim(Left(text, 3)).
                        .Items.Add(bunruiArray.Item(i).FS40010R.PadRight(3) & _
                                   bunruiArray.Item(i).FS40020R)
                    Next
                    ' Selecting entry 0 after the clear raises the combo's SelectedIndexChanged
                    ' handler, which loads the unfiltered list for the tab.
                    .SelectedIndex = 0
                    .Enabled = True
                End With
            Else
                ' Without FS40 rows the combo is not filled or enabled, and its list is not loaded
                ' by this path.
                MsgBox("分類データが未登録です", _
                        MsgBoxStyle.Information, _
                        "商品検索")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 商品選択処理
    ''' </summary>
    Private Function selSyohin() As Boolean
        Dim SQL As String = Nothing
        Dim strSyCode As String = Nothing
        Dim FT47ArrayList As New ArrayList

        Try
            ' The code is read again from the active tab's list, so it matches the code that
            ' existBunCode checked in the caller.
            If syTab.SelectedIndex = 0 Then
                strSyCode = Trim(Microsoft.VisualBasic.Left(kenlist.Text, 13))
            ElseIf syTab.SelectedIndex = 1 Then
                strSyCode = Trim(Microsoft.VisualBasic.Left(kanalist.Text, 13))
            ElseIf syTab.SelectedIndex = 2 Then
                strSyCode = Trim(Microsoft.VisualBasic.Left(bunlist.Text, 13))
            Else
                strSyCode = Trim(Microsoft.VisualBasic.Left(tklist.Text, 13))
            End If

            ' Each FS30 value is found by the code's position in FS30IndexArray, which matches
            ' FS30ArrayList only while indexRestore has run after the last fetch.
            SyCode = strSyCode
            SyName = FS30ArrayList.Item(FS30IndexVal(strSyCode)).FS30030R
            SyKikaku = FS30ArrayList.Item(FS30IndexVal(strSyCode)).FS30050R
            SyTani = FS30ArrayList.Item(FS30IndexVal(strSyCode)).FS30060R
            ' Sales slip: a partner row in FT47 for this product gives the unit price from
            ' FT47040R, and otherwise the FS30 price FS30070R is used. The cost always comes from
            ' FS30080R.
            If frmInpDen.DenTab.SelectedIndex = 0 Then
                SQL = "select * from FT47"
                SQL = SQL & " where FT47010 = '" & Replace(frmInpDen.txtTrCode.Text, "'", "''") & "'"
                SQL = SQL & " and FT47020 = '" & Replace(strSyCode, "'", "''") & "'"
                'FT47パラメータ処理
                If fetchFT47(SQL, FT47ArrayList) = True Then
                    syTanka = FT47ArrayList.Item(0).FT47040R
                Else
                    syTanka = FS30ArrayList.Item(FS30IndexVal(strSyCode)).FS30070R
                End If
                syGenka = FS30ArrayList.Item(FS30IndexVal(strSyCode)).FS30080R
            ElseIf frmInpDen.DenTab.SelectedIndex = 2 Then
                SQL = "select * from FS47"
                SQL = SQL & " where FS47010 = '" & Replace(frmInpDen.txtTrCode.Text, "'", "''") & "'"
                SQL = SQL & " and FS47020 = '" & Replace(strSyCode, "'", "''") & "'"
                'FS47パラメータ処理
                If fetchFS47(SQL, FT47ArrayList) = True Then
                    syGenka = FT47ArrayList.Item(0).FS47040R
                Else
                    syGenka = FS30ArrayList.Item(FS30IndexVal(strSyCode)).FS30080R
                End If
            End If

            ' SyzeiName turns the FS30100R value into the text whose first character SyDataSet
            ' writes to the tax box.
            syZei = SyzeiName(FS30ArrayList.Item(FS30IndexVal(strSyCode)).FS30100R)

            SyTana = FS30ArrayList.Item(FS30IndexVal(strSyCode)).FS30110R

            selSyohin = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 商品データ表示
    ''' </summary>
    Private Function SyDataSet() As Boolean
        Dim tbNameTo As New TextBox
        Dim denGyo As Integer = 0
        Dim priceChk As Boolean

        Try
            '伝票種別の判別
            If frmInpDen.DenTab.SelectedIndex = 0 Then
                denGyo = 0
            ElseIf frmInpDen.DenTab.SelectedIndex = 2 Then
                denGyo = 1
            End If

            'データのセットを行う
            'データが変更されているかどうかの確認です！
            '納品書明細は納品書、返品書と同じものを使うためのチェック
            If SaveSyCode(denGyo, r_intGyoNo - 1) = Nothing Or SyCode <> SaveSyCode(denGyo, r_intGyoNo - 1) Then
                priceChk = True
            End If
            With frmInpDen
                '伝票種別によってタブページを参照
                '納品書明細
                If .DenTab.SelectedIndex = 0 Then
                    ' Row controls are found by name plus row number. For example, row 3 writes to
                    ' "uriSyCode3", "uriTanka3" and so on.
                    .uriPage.Controls("uriSyCode" & r_intGyoNo).Text = SyCode
                    If priceChk = True Then
                        .uriPage.Controls("uriSyName" & r_intGyoNo).Text = SyName
                        .uriPage.Controls("uriKikaku" & r_intGyoNo).Text = SyKikaku
                        .uriPage.Controls("uriTan" & r_intGyoNo).Text = Microsoft.VisualBasic.Left(SyTani, 3)
                        ' "#####0.00" always shows two decimals and at least one integer digit.
                        ' For example, 1234.5 becomes "1234.50" and 0.5 becomes "0.50".
                        .uriPage.Controls("uriTanka" & r_intGyoNo).Text = Format(syTanka, "#####0.00")
                        .uriPage.Controls("uriGenka" & r_intGyoNo).Text = Format(syGenka, "#####0.00")
                    Else
                        ' 既に単価が入力済みの場合
                        If .uriPage.Controls("uriTanka" & r_intGyoNo).Text = Nothing Then
                            .uriPage.Controls("uriTanka" & r_intGyoNo).Text = Format(syTanka, "#####0.00")
                        ElseIf IsNumeric(.uriPage.Controls("uriTanka" & r_intGyoNo).Text) = True AndAlso _
                           CSng(.uriPage.Controls("uriTanka" & r_intGyoNo).Text) = 0 Then
                            .uriPage.Controls("uriTanka" & r_intGyoNo).Text = Format(syTanka, "#####0.00")
                        End If

                        ' The cost box follows the same rule as the price box: it is overwritten
                        ' only when empty or numerically 0.
                        If .uriPage.Controls("uriGenka" & r_intGyoNo).Text = Nothing Then
                            .uriPage.Controls("uriGenka" & r_intGyoNo).Text = Format(syGenka, "#####0.00")
                        ElseIf IsNumeric(.uriPage.Controls("uriGenka" & r_intGyoNo).Text) = True AndAlso _
                           CDbl(.uriPage.Controls("uriGenka" & r_intGyoNo).Text) = 0 Then
                            .uriPage.Controls("uriGenka" & r_intGyoNo).Text = Format(syGenka, "#####0.00")
                        End If
                    End If
                    ' The tax box takes the first character of the tax name, and the unit box
                    ' above takes the first 3 characters of the unit.
                    .uriPage.Controls("uriZei" & r_intGyoNo).Text = Microsoft.VisualBasic.Left(syZei, 1)
                    .uriPage.Controls("uriTana" & r_intGyoNo).Text = cvCharByte(SyTana, 1, 6)

                    ' Records the code for this row so the next selection on the same row can tell
                    ' whether the product changed.
                    SaveSyCode(0, r_intGyoNo - 1) = SyCode

                    ' With r_rightKey, the quantity from SaveSu is written and the name box gets
                    ' the selection. Otherwise the quantity box gets the selection and the SaveSu
                    ' value.
                    If r_rightKey = True Then
                        tbNameTo = .uriPage.Controls("uriSyName" & r_intGyoNo)
                        .uriPage.Controls("uriSu" & r_intGyoNo).Text = SaveSu(0, r_intGyoNo - 1)
                    Else
                        tbNameTo = .uriPage.Controls("uriSu" & r_intGyoNo)
                    End If

                    With tbNameTo
                        If r_rightKey = False Then
                            .Text = SaveSu(0, r_intGyoNo - 1)
                        End If
                        ' The whole text is selected so typing replaces it.
                        .SelectionStart = 0 'カーソルの位置を０に移動
                        .SelectionLength = Len(.Text)
                        ' r_focusSw True leaves focus where the caller puts it. Only the selection
                        ' range is set.
                        If r_focusSw = False Then
                            .Select()   ' .textboxにフォーカスをセット
                        End If
                    End With
                Else
                    '仕入明細
                    .shiPage.Controls("shiSyCode" & r_intGyoNo).Text = SyCode
                    ' Purchase page: the cost goes into shiTanka, and unlike the sales page no
                    ' separate cost box is written. This branch runs for any DenTab other than 0,
                    ' while denGyo is 1 only for DenTab 2.
                    If priceChk = True Then
                        .shiPage.Controls("shiSyName" & r_intGyoNo).Text = SyName
                        .shiPage.Controls("shiKikaku" & r_intGyoNo).Text = SyKikaku
                        .shiPage.Controls("shiTan" & r_intGyoNo).Text = Microsoft.VisualBasic.Left(SyTani, 3)
                        .shiPage.Controls("shiTanka" & r_intGyoNo).Text = Format(syGenka, "#####0.00")
                    Else
                        ' Same rule as the sales page: a re-picked product keeps a typed non-zero
                        ' price.
                        If .shiPage.Controls("shiTanka" & r_intGyoNo).Text = Nothing Then
                            .shiPage.Controls("shiTanka" & r_intGyoNo).Text = Format(syGenka, "#####0.00")
                        ElseIf IsNumeric(.shiPage.Controls("shiTanka" & r_intGyoNo).Text) = True AndAlso _
                               CSng(.shiPage.Controls("shiTanka" & r_intGyoNo).Text) = 0 Then
                            .shiPage.Controls("shiTanka" & r_intGyoNo).Text = Format(syGenka, "#####0.00")
                        End If
                    End If
                    .shiPage.Controls("shiZei" & r_intGyoNo).Text = Microsoft.VisualBasic.Left(syZei, 1)
                    .shiPage.Controls("shiTana" & r_intGyoNo).Text = cvCharByte(SyTana, 1, 6)

                    ' Saves the code under index 1 so the purchase page's rows are tracked apart
                    ' from the sales rows.
                    SaveSyCode(1, r_intGyoNo - 1) = SyCode

                    ' Same focus handling as the sales page, using the shi controls and SaveSu(1,
                    ' ...).
                    If r_rightKey = True Then
                        tbNameTo = .shiPage.Controls("shiSyName" & r_intGyoNo)
                        .shiPage.Controls("shiSu" & r_intGyoNo).Text = SaveSu(1, r_intGyoNo - 1)
                    Else
                        tbNameTo = .shiPage.Controls("shiSu" & r_intGyoNo)
                    End If

                    With tbNameTo
                        If r_rightKey = False Then
                            .Text = SaveSu(1, r_intGyoNo - 1)
                        End If
                        .SelectionStart = 0 'カーソルの位置を０に移動
                        .SelectionLength = Len(.Text)
                        If r_focusSw = False Then
                            .Select()   ' .textboxにフォーカスをセット
                        End If
                    End With
                End If
            End With  ' frmInpDen
            SyDataSet = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ' 参照処理選択後、もう一度参照する場合に必要
    Private Function SyFocusSet() As Boolean
        Dim tbNameTo As New TextBox
        Try
            With frmInpDen
                ' Only DenTab 0 and 2 receive focus. For other tabs nothing is focused, but the
                ' result is still True.
                If .DenTab.SelectedIndex = 0 Then
                    .uriPage.Controls("uriSyCode" & r_intGyoNo).Focus()
                ElseIf .DenTab.SelectedIndex = 2 Then
                    .shiPage.Controls("shiSyCode" & r_intGyoNo).Focus()
                End If
            End With
            SyFocusSet = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the code is among the FS30 rows behind the current list and that
    ''' product's classification FS30020R is in 分類ExistCheckData. For example, a partner-tab code
    ''' missing from FS30 gives index -1 and False. The result keeps its default False whenever
    ''' either lookup fails.
    ''' </summary>
    Private Function existBunCode(ByVal strSyCode As String) As Boolean
        Dim i As Long = 0
        Dim index As Long = 0   ' 商品インデックス
        Dim index_1 As Long = 0 ' 分類マスタインデックス

        Try
            ' Rebuilds the code index first so the lookup matches the rows listSet or listSetLaf
            ' last loaded.
            indexRestore()
            index = FS30IndexArray.IndexOf(strSyCode)
            If index <> -1 Then
                ' The product's classification code must be one of the entries in 分類ExistCheckData
                ' for the selection to go ahead.
                index_1 = 分類ExistCheckData.IndexOf(FS30ArrayList.Item(index).FS30020R)
                If index_1 <> -1 Then
                    existBunCode = True
                End If
            End If
            Return existBunCode
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' 商品インデックスを取得する
    ''' </summary>
    ''' <param name="syKey">商品キー</param>
    Private Function FS30IndexVal(ByVal syKey As String) As Long
        Try
            ' Returns -1 when the key is not present. selSyohin indexes FS30ArrayList with this
            ' value, which it can do because existBunCode has already found the code.
            FS30IndexVal = FS30IndexArray.IndexOf(syKey)
            Return FS30IndexVal
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' インデックスのリストア
    ''' </summary>
    Private Sub indexRestore()
        Dim i As Long = 0
        Try
            ' FS30IndexArray is cleared and rebuilt so position i holds the code of FS30ArrayList
            ' row i.
            FS30IndexArray.Clear()
            For i = 0 To FS30ArrayList.Count - 1
                FS30IndexArray.Add(FS30ArrayList.Item(i).FS30010R)
            Next

            ' The FT47 and FS47 code lists are appended to without being cleared first.
            For i = 0 To FT47ArrayList.Count - 1
                FT47IndexArray.Add(FT47ArrayList.Item(i).FT47020R)
            Next

            For i = 0 To FS47ArrayList.Count - 1
                FS47IndexArray.Add(FS47ArrayList.Item(i).FS47020R)
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
