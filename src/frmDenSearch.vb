''' <summary>
''' Lets the user find a slip of the kind chosen on frmInpDen's DenTab and load it into that form.
''' It lists slips for a year and month, or for one day, and can narrow them to one partner. listSet
''' asks getMei for the rows and fills whichever list box the current selPage page shows. Picking a
''' row, or typing a number for btnSearch, calls DispMain, which clears the target page and goes
''' through Disp1Main and Disp1Sub, with totalCmp rebuilding the totals. Every query, partner
''' source, target page and control name depends on frmInpDen.DenTab.SelectedIndex. The list box,
''' sort order and partner filter depend on selPage.SelectedIndex, so both must stay unchanged
''' between building a list and reading a row from it.
''' </summary>
Public Class frmDenSearch

#Region " FormClosed時処理 "
    ''' <summary>
    ''' Runs however the window is closed. It disposes this form and then calls Activate on
    ''' frmInpDen so the slip entry form comes back to the front.
    ''' </summary>
    Private Sub frmDenSearch_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.Dispose()                                '消去
            frmInpDen.Activate()
        Catch ex As Exception
            errProc("frmDenSearch_FormClosed", ex.ToString)
        End Try
    End Sub
#End Region

#Region " Load処理 "
    ''' <summary>
    ''' Each setup step runs only if the one before it returned True. The first failing step is
    ''' reported through errProc with a message naming that step. The year, month and day combos
    ''' start from denDate(), which reads frmInpDen's own date combos, so the search opens on the
    ''' date of the slip being edited.
    ''' </summary>
    Private Sub frmDenSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strResult As String = Nothing                                                       'メソッド戻値

        Try
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            ' setNen, setMdate and setDay each return a Boolean. Nothing after the first failure
            ' runs, so a failed year setup also leaves the partner combo and the list unbuilt.
            If setNen(cmbNen, denDate(), False, False) Then                                     'データコンボ年月設定
                If setMdate(cmbMonth, denDate(), False) Then
                    If setDay(cmbDay, denDate()) Then
                        ' The day combo starts disabled. chkDay_Click turns it back on when the
                        ' user asks to search by a single day.
                        cmbDay.Enabled = False                                                  '日付使用チェック無効
                        ' initCmbSel sets cmbSel to its first entry. That raises
                        ' cmbSel_SelectedIndexChanged, which already runs listSet once, so the
                        ' call below builds the list a second time.
                        If initCmbSel() Then
                            strResult = listSet()                                               'データリスト作成
                            ' listSet returns Nothing when it finishes without an exception, so in
                            ' that case focus goes to dlist.
                            If strResult <> Nothing Then
                                MsgBox(strResult, MsgBoxStyle.Exclamation, "伝票検索")
                            Else
                                dlist.Select()
                            End If
                        Else
                            errProc("frmDenSearch-Load", "取引先コンボ設定に失敗しました")
                        End If
                    Else
                        errProc("frmDenSearch_Load", "日設定に失敗しました")
                    End If
                Else
                    errProc("frmDenSearch_Load", "月設定に失敗しました")
                End If
            Else
                errProc("frmDenSearch_Load", "年設定に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmDenSearch_Load", ex.ToString)
        End Try
    End Sub
#End Region

#Region " タブキー操作 "
    ''' <summary>
    ''' Right and Left do the same thing here: both switch between pages 0 and 1. Any index other
    ''' than 0 is sent back to page 0.
    ''' </summary>
    Private Sub selPage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles selPage.KeyDown
        Try
            If e.KeyCode = Keys.Right Then                                          '➡キーの場合
                If selPage.SelectedIndex = 0 Then
                    selPage.SelectedIndex = 1
                Else
                    selPage.SelectedIndex = 0
                End If
            ElseIf e.KeyCode = Keys.Left Then                                       '⬅キーの場合
                If selPage.SelectedIndex = 0 Then
                    selPage.SelectedIndex = 1
                Else
                    selPage.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            errProc("frmDenSearch-selPage_KeyDown", ex.ToString)
        End Try
    End Sub
#End Region

#Region " タブ変更処理 "
    ''' <summary>
    ''' The list is rebuilt because the page decides three things: which list box listSet fills, the
    ''' ORDER BY that getMei uses, and whether the partner filter applies. The returned message is
    ''' ignored here.
    ''' </summary>
    Private Sub selPage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selPage.SelectedIndexChanged
        Dim strResult As String = Nothing                                           'メソッド戻値

        Try
            strResult = listSet()
        Catch ex As Exception
            errProc("frmDenSearch_selPage_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub
#End Region

#Region " 取引先選択 "
    ''' <summary>
    ''' Choosing a partner rebuilds the list. getMei only adds the partner condition while page 1 is
    ''' shown and an entry after the first is selected, so on page 0 this just reloads the same
    ''' rows.
    ''' </summary>
    Private Sub cmbSel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSel.SelectedIndexChanged
        Dim strResult As String = Nothing                                           'メソッド戻値

        Try
            strResult = listSet()
        Catch ex As Exception
            errProc("frmDenSearch_cmbSel_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub
#End Region

#Region " 取引先コンボ設定 "
    ''' <summary>取引先コンボ作成処理</summary>
    ''' <returns>True;正常終了</returns>
    ''' <remarks></remarks>
    Private Function initCmbSel() As Boolean
        ' Fills cmbSel with a fixed "all" entry at index 0 and then one entry per partner row.
        ' Each entry is the code padded to 13 characters followed by at most 13 characters of the
        ' name. getMei rebuilds the code by taking the first 13 characters and trimming them, so
        ' that width must be the same in both places. If the fetch fails, the combo stays empty
        ' and the function still returns True. Exceptions go up to Load's handler.
        Dim strSQL As String = Nothing                                              '取得用
        Dim FT10ArrayList As New ArrayList                                          '出庫得意先取得配列変数
        Dim FS10ArrayList As New ArrayList                                          '入荷仕入先取得配列変数
        Dim i As Integer = 0                                                        'ループ用

        Try
            With Me.cmbSel
                '取引先コンボのクリア
                .Items.Clear()
                ' Tabs 0 and 1 take partners from FT10 and every other tab takes them from FS10.
                ' listSet uses the same split when it reads the partner list that getMei returns.
                If frmInpDen.DenTab.SelectedIndex <= 1 Then
                    strSQL = "select * from FT10 order by FT10010"                      'SQL作成
                    If fetchFT10(strSQL, FT10ArrayList) Then
                        .Items.Add("---全件を選択---")                                    '固定設定
                        For i = 0 To FT10ArrayList.Count - 1                                'コンボボックスに設定
                            ' Example: the code "A01" becomes "A01" followed by ten spaces, and
                            ' then the first 13 characters of the name. A code of up to 13
                            ' characters therefore comes back unchanged from Left(…, 13) and Trim
                            ' in getMei.
                            Me.cmbSel.Items.Add(FT10ArrayList.Item(i).FT10010R.PadRight(13) & Strings.Left(FT10ArrayList.Item(i).FT10060R, 13))
                        Next
                        ' This assignment fires SelectedIndexChanged, which runs listSet while the
                        ' form is still loading.
                        .SelectedIndex = 0
                    End If
                Else
                    strSQL = "select * from FS10 order by FS10010"                      'SQL作成
                    If fetchFS10(strSQL, FS10ArrayList) Then
                        .Items.Add("---全件を選択---")                                    '固定設定
                        For i = 0 To FS10ArrayList.Count - 1                                'コンボボックスに設定
                            Me.cmbSel.Items.Add(FS10ArrayList.Item(i).FS10010R.PadRight(13) & Strings.Left(FS10ArrayList.Item(i).FS10060R, 13))
                        Next
                        .SelectedIndex = 0
                    End If
                End If
            End With
            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region " リスト設定 "
    ''' <summary>データリスト作成処理</summary>
    ''' <returns>データリスト選択不可メッセージ</returns>
    ''' <remarks></remarks>
    Private Function listSet() As String
        ' Builds one line of text per slip in the list box of the current page. Each line holds
        ' these fields separated by single spaces: the date padded to 10 or 9 characters, the slip
        ' number as at least six digits, the summary name, the amount right-aligned in 10
        ' characters, and the partner name when one is found. listSelect reads the slip number
        ' back as the second space-separated token. The date value must therefore fill its padded
        ' width exactly and contain no space, or the extra padding spaces would create empty
        ' tokens before the number.
        Dim DenArrayList As New ArrayList                                               '伝票データ用配列
        Dim FS50ArrayList As New ArrayList                                              '取引先データ用配列
        Dim i As Integer = 0                                                            'ループ用
        Dim strFrm As String = Nothing                                                  '文字列フィールド
        Dim strMei As String = Nothing                                                  '内容
        Dim strAdr As String = Nothing                                                  '取引先名
        Dim LNKZenArray As New ArrayList                                                '全件データ配列
        Dim lngFT40key As Long = 0                                                      '全件要素数用
        Dim strBk As String = Nothing                                                   '摘要名用
        Dim lstBox As New ListBox                                                       'リストボックス用
        Try
            '使用リストボックスの選択
            If selPage.SelectedIndex = 0 Then
                ' Page 0 uses dlist and page 1 uses tklist. getMei makes the same choice between
                ' pages, so the rows and the list box stay in step.
                lstBox = dlist
            Else
                lstBox = Me.tklist
            End If
            'データリストのクリア
            lstBox.Items.Clear()
            ' getMei fills both arrays. When it returns False, the list stays empty but still gets
            ' focus below.
            If getMei(DenArrayList, FS50ArrayList) Then
                ' Tabs 0 and 1 match slips against FT10010R and FT10060R. Other tabs use the FS10
                ' fields in the second branch. The two branches differ only in those field names,
                ' in which tab uses kName, and in how the summary name is cut.
                If frmInpDen.DenTab.SelectedIndex <= 1 Then
                    'リスト数分の取引先コード取得
                    For i = 0 To FS50ArrayList.Count - 1
                        ' LNKZenArray holds the partner codes in the same order as FS50ArrayList.
                        ' A position found in it by IndexOf is therefore also the position of that
                        ' partner's row.
                        LNKZenArray.Add(FS50ArrayList.Item(i).FT10010R)
                    Next
                    '取引先名と伝票データをリスト追加
                    With lstBox
                        .BeginUpdate()
                        For i = 0 To DenArrayList.Count - 1
                            ' IndexOf compares with Equals, so den070 must have the same type and
                            ' value as the stored code to match. It returns -1 when there is no
                            ' match, and then the line gets no partner name.
                            lngFT40key = LNKZenArray.IndexOf(DenArrayList.Item(i).den070)      '取引先コードで取引先配列の位置を取得
                            '一致した場合の処理
                            If lngFT40key <> -1 Then
                                ' The name is cut to 15 characters. strAdr keeps its last value
                                ' between passes but is only appended when this pass found a
                                ' match.
                                strAdr = Strings.Left(FS50ArrayList.Item(lngFT40key).FT10060R, 15)      　　　　           '出庫の場合、出庫得意先名使用
                            End If
                            strMei = Nothing                                                    '変数初期化
                            ' Tab 0 gets its summary name from kName with the key "1" (tab index +
                            ' 1). Tab 1 uses hName.
                            If frmInpDen.DenTab.SelectedIndex = 0 Then                          '漢字摘要名の取得(売上)
                                strBk = kName((frmInpDen.DenTab.SelectedIndex + 1).ToString, DenArrayList.Item(i).den020)
                            Else
                                strBk = hName(DenArrayList.Item(i).den020)                       '半角摘要名の取得
                            End If
                            '日付表示形式による桁揃え
                            If reKi() Then
                                strMei = DenArrayList.Item(i).den030.PadRight(10) & " "
                            Else
                                strMei = DenArrayList.Item(i).den030.PadRight(9) & " "
                            End If
                            ' D6 pads with zeros on the left, so 123 becomes "000123" and 1234567
                            ' stays "1234567". listSelect's CLng reads either form back as the
                            ' number.
                            strMei = strMei & String.Format("{0:D6}", DenArrayList.Item(i).den050) & " "           '伝票Noをリスト追加用文字列へ取得
                            ' Only the first 3 characters of the summary name are kept on this
                            ' tab, which keeps the columns after it lined up. The FS branch
                            ' appends the full name instead.
                            strMei = strMei & Strings.Left(strBk, 3) & " "                              '摘要名をリスト追加用文字列へ取得
                            ' The amount is right-aligned in 10 characters with group separators.
                            ' For example, 1234567 gives " 1,234,567" and 0 gives nine spaces
                            ' followed by "0".
                            strMei = strMei & String.Format("{0,10:##,###,##0}", DenArrayList.Item(i).den200) & " "    '納品額をリスト追加用文字列へ取得
                            If lngFT40key <> -1 Then strMei = strMei & strAdr                   '取引先名追加
                            .Items.Add(strMei)                                                  'リスト追加
                        Next    '明細詰込みループエンド
                        .EndUpdate()                        'リスト書き込み終端
                    End With
                Else
                    For i = 0 To FS50ArrayList.Count - 1
                        LNKZenArray.Add(FS50ArrayList.Item(i).FS10010R)
                    Next


                    With lstBox
                        .BeginUpdate()
                        For i = 0 To DenArrayList.Count - 1
                            lngFT40key = LNKZenArray.IndexOf(DenArrayList.Item(i).den070)      '取引先コードで取引先配列の位置を取得
                            '一致した場合の処理
                            If lngFT40key <> -1 Then
                                strAdr = Strings.Left(FS50ArrayList.Item(lngFT40key).FS10060R, 15)      　　　　           '仕入先名
                            End If
                            strMei = Nothing                                                    '変数初期化
                            ' Tab 2 gets its summary name from kName with the key "3". Tab 3 and
                            ' any other index use hName.
                            If frmInpDen.DenTab.SelectedIndex = 2 Then                          '漢字摘要名の取得
                                strBk = kName((frmInpDen.DenTab.SelectedIndex + 1).ToString, DenArrayList.Item(i).den020)
                            Else
                                strBk = hName(DenArrayList.Item(i).den020)                       '半角摘要名の取得
                            End If
                            '日付表示形式による桁揃え
                            If reKi() Then
                                strMei = DenArrayList.Item(i).den030.PadRight(10) & " "
                            Else
                                strMei = DenArrayList.Item(i).den030.PadRight(9) & " "
                            End If
                            strMei = strMei & String.Format("{0:D6}", DenArrayList.Item(i).den050) & " "           '伝票Noをリスト追加用文字列へ取得
                            strMei = strMei & strBk & " "                                       '摘要名をリスト追加用文字列へ取得
                            strMei = strMei & String.Format("{0,10:##,###,##0}", DenArrayList.Item(i).den200) & " "    '伝票額をリスト追加用文字列へ取得
                            If lngFT40key <> -1 Then strMei = strMei & strAdr                   '取引先名追加
                            .Items.Add(strMei)                                                  'リスト追加
                        Next    '明細詰込みループエンド
                        .EndUpdate()                        'リスト書き込み終端
                    End With
                End If
            End If
            ' Focus goes to the list that was just filled, so the arrow keys can browse it right
            ' away. The function always returns Nothing; failures come out as exceptions.
            lstBox.Focus()
            Return Nothing

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " 伝票データ取得 "
    ''' <summary>伝票データ取得処理</summary>
    ''' <param name="denHeaderArrayList">伝票データ取得用配列</param>
    ''' <param name="toriArrayList">取引先データ取得用配列</param>
    ''' <returns>True:正常終了 False:異常終了</returns>
    ''' <remarks></remarks>
    Private Function getMei(ByRef denHeaderArrayList As ArrayList, ByRef toriArrayList As ArrayList) As Boolean
        ' Builds the query for the FS50 rows shown in the list and passes it to fetchDenData,
        ' which fills both ByRef arrays. It selects rows of the slip kind for the current DenTab,
        ' with FS50060 equal to 99 and FS50260 other than '*'. These rows must fall in the month's
        ' date range, or on the exact day when chkDay is checked. Rows are ordered by date, or by
        ' partner and then date on page 1. chkCopy_Click depends on this order matching the list.
        Dim strSQL As String = Nothing                                                  'SQL取得用
        Dim date_from_to As New fromToDate              'データ取得時間帯
        Dim ret As Boolean
        Dim sDenDay As String = Nothing                 '検索用日付
        Dim sSelDay As String                           '検索用日付(日指定)
        ' Tab index 0 to 3 maps to the kind code "1" to "4". Any other tab index raises an
        ' out-of-range error, which is rethrown.
        Dim seq() As String = {"1", "2", "3", "4"}      '伝票シーケンス
        ' Indexed by selPage.SelectedIndex: page 0 sorts by FS50040 and page 1 by FS50070 and then
        ' FS50040.
        Dim sOrder() As String = {"FS50040", "FS50070,FS50040"}     '並び順

        Try
            ret = True                                  '戻り値初期化
            '-----------------------------------
            'SQL文作成(FS50;取引先伝票明細)
            '-----------------------------------
            '検索開始日の作成
            sDenDay = cmbNen.Text & sMark
            ' Year and month only. fromToSet turns the converted value into the first and last day
            ' of the search period.
            sDenDay = sDenDay & cmbMonth.Text
            If Not (chkDay.Checked) Then
                If fromToSet(cnvSeireki(sDenDay), date_from_to) Then            '表示範囲（期間）の開始日、終了日をセット

                    '----------------------- データ取得 ----------------------- 
                    strSQL = "select FS50010,"                              '票種別
                    strSQL = strSQL & "FS50020,"                            '伝票シーケンス
                    strSQL = strSQL & "FS50030,"                            '消費税転嫁方式
                    strSQL = strSQL & "FS50050,"                            '伝票番号
                    strSQL = strSQL & "FS50070,"                            '取引先コード
                    strSQL = strSQL & "FS50140,"                            '摘要名
                    strSQL = strSQL & "FS50200"                             '金額
                    strSQL = strSQL & " from FS50"
                    strSQL = strSQL & " where "
                    strSQL = strSQL & " FS50010 = '" & seq(frmInpDen.DenTab.SelectedIndex) & "'"                 '票種別を指定
                    ' Only the rows whose FS50060 is 99 are listed here. DispMain later skips
                    ' exactly these rows when it loads the slip's lines.
                    strSQL = strSQL & " and FS50060= " & 99
                    strSQL = strSQL & " and FS50040 between "
                    ' BETWEEN includes both the start day and the end day. The dates are compared
                    ' as quoted text, so startDay and endDay must use the same format as FS50040.
                    strSQL = strSQL & "'" & date_from_to.startDay & "'"          '期間開始日を指定
                    strSQL = strSQL & " and '" & date_from_to.endDay & "'"               '期間終了日を指定
                    strSQL = strSQL & " and FS50260 <> '*'"                                     '削除フラグ無しを指定
                    ' The partner condition applies only on page 1 and only when an actual partner
                    ' is chosen, because index 0 is the "all" entry.
                    If selPage.SelectedIndex = 1 And cmbSel.SelectedIndex > 0 Then              '取引先コード指定の場合
                        ' The code comes from the first 13 characters of the combo text, which
                        ' initCmbSel padded. Any apostrophe is doubled so the code stays inside
                        ' the quoted literal.
                        strSQL = strSQL & " and FS50070 = '" & Replace(Trim(Strings.Left(cmbSel.Text, 13)), "'", "''") & "'"    'データ取得SQLへ取引先コード検索指定追加
                    End If
                    ' Example: on page 1 the query ends with "order by
                    ' FS50070,FS50040,FS50050,FS50060". Within one date or partner, rows then come
                    ' in slip-number order.
                    strSQL = strSQL & " order by " & sOrder(selPage.SelectedIndex) & ",FS50050,FS50060"
                    '---------------------------------------------------------
                Else
                    errProc("frmDenSearch-getMei", "表示範囲取得に失敗しました")
                End If
            Else
                '------------------------検索日の作成------------------------------
                sSelDay = cmbNen.Text & sMark & cmbMonth.Text & sMark & cmbDay.Text
                ' The full year, month and day are converted here, and the query below compares
                ' FS50040 against this one date.
                sSelDay = cnvSeireki(sSelDay)
                '----------------------- データ取得 ----------------------- 
                strSQL = "select FS50010,"                              '票種別
                strSQL = strSQL & "FS50020,"                            '伝票シーケンス
                strSQL = strSQL & "FS50030,"                            '消費税転嫁方式
                strSQL = strSQL & "FS50050,"                            '伝票番号
                strSQL = strSQL & "FS50070,"                            '取引先コード
                strSQL = strSQL & "FS50140,"                            '摘要名
                strSQL = strSQL & "FS50200"                            '金額
                strSQL = strSQL & " from FS50"
                strSQL = strSQL & " where "
                strSQL = strSQL & " FS50010 = '" & seq(frmInpDen.DenTab.SelectedIndex) & "'"                 '票種別を指定
                strSQL = strSQL & " and FS50060= " & 99
                strSQL = strSQL & " and FS50040 = '" & sSelDay & "'"
                strSQL = strSQL & " and FS50260 <> '*'"                                     '削除フラグ無しを指定
                If selPage.SelectedIndex = 1 And cmbSel.SelectedIndex > 0 Then              '取引先コード指定の場合
                    strSQL = strSQL & " and FS50070 = '" & Replace(Trim(Strings.Left(cmbSel.Text, 13)), "'", "''") & "'"    'データ取得SQLへ取引先コード検索指定追加
                End If
                strSQL = strSQL & " order by " & sOrder(selPage.SelectedIndex) & ",FS50050,FS50060"
                '-------------------------------------------------------------
            End If
            ' ret becomes False only when fetchDenData reports a failure. A failure while building
            ' the range is reported separately through errProc.
            If Not (fetchDenData(strSQL, frmInpDen.DenTab.SelectedIndex, denHeaderArrayList, toriArrayList)) Then ret = False

            Return ret
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " 伝票複写 "
    Private Sub chkCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCopy.Click
        Dim denHeaderArrayList As New ArrayList                                         '伝票データ取得用配列
        Dim ToriArrayList As New ArrayList                                              '取引先データ取得用配列
        Dim strResult As String = Nothing                                               'メソッド戻値
        ' The list box is the one for the current page, chosen the same way as in listSet.
        Dim lstBox As ListBox = If(selPage.SelectedIndex = 0, dlist, tklist)             '表示中のリストボックス

        Try
            ' Toggling the copy box with a row selected reloads that slip. Disp1Sub then assigns a
            ' new number when the box is checked, or restores the stored one when it is unchecked.
            ' getMei sorts and filters by the page shown, so the row is taken from that page's list.
            If lstBox.SelectedIndex <> -1 Then
                '伝票データ取得
                If getMei(denHeaderArrayList, ToriArrayList) Then
                    'リストボックスKeyによる伝票読込
                    strResult = DispMain(denHeaderArrayList.Item(lstBox.SelectedIndex).den050)
                    ' The selected row's position is used as an index into the array that getMei
                    ' rebuilds just above. The position only points to the same slip while the
                    ' query returns the same rows, in the same order, as when the list was filled.
                    If strResult <> Nothing Then MsgBox(strResult, MsgBoxStyle.Exclamation, "ARTeMiS")
                End If
            End If
        Catch ex As Exception
            ' Unlike the other handlers, this one rethrows instead of passing the exception to
            ' errProc.
            Throw
        End Try
    End Sub
#End Region

#Region " 伝票検索コンボ処理 "
    ''' <summary>
    ''' The list is rebuilt only once the combos it reads are filled. This stops events raised while
    ''' Load is still setting up from querying with half-built dates. When the day search is on, the
    ''' day combo must be filled as well.
    ''' </summary>
    Private Sub cmbNen_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNen.SelectedIndexChanged
        Dim strResult As String = Nothing                                           '文字列取得用

        Try
            '2月は閏年で日数が変わるので日リストを再作成
            If cmbMonth.Text = "02" Then Call cmbDaySet()
            If Not chkDay.Checked Then
                If cmbNen.Items.Count <> 0 And cmbMonth.Items.Count <> 0 Then     '検索開始月使用なし
                    strResult = listSet()                                               'データリスト作成
                End If
            Else
                If cmbNen.Items.Count <> 0 And cmbMonth.Items.Count <> 0 And cmbDay.Items.Count <> 0 Then
                    strResult = listSet()                                               'データリスト作成
                End If
            End If

        Catch ex As Exception
            errProc("frmDenSearch-cmbNen_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The day list is rebuilt on every month change because months have different numbers of days.
    ''' It must be rebuilt before listSet, since getMei reads cmbDay.Text.
    ''' </summary>
    Private Sub cmbMonth_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMonth.SelectedIndexChanged
        Dim strResult As String = Nothing                                           '文字列取得用
        Try
            Call cmbDaySet()
            If Not chkDay.Checked Then
                If cmbNen.Items.Count <> 0 And cmbMonth.Items.Count <> 0 Then     '検索開始月使用なし
                    strResult = listSet()                                               'データリスト作成
                End If
            Else
                If cmbNen.Items.Count <> 0 And cmbMonth.Items.Count <> 0 And cmbDay.Items.Count <> 0 Then
                    strResult = listSet()                                               'データリスト作成
                End If
            End If
        Catch ex As Exception
            errProc("frmDenSearch-cmbMonth_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the day only rebuilds the list. getMei uses the day only while chkDay is checked.
    ''' </summary>
    Private Sub cmbDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDay.SelectedIndexChanged
        Dim strResult As String = Nothing                                           '文字列取得用
        Try
            If cmbNen.Items.Count <> 0 And cmbMonth.Items.Count <> 0 And cmbDay.Items.Count <> 0 Then
                strResult = listSet()                                               'データリスト作成
            End If
        Catch ex As Exception
            errProc("frmInpDen-cmbDay_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub
#Region "日コンボドロップダウン"
    ''' <summary>
    ''' Rebuilds cmbDay with as many days as the month selected in cmbMonth has. February's length
    ''' comes from leapyear for the year in cmbNen. The day combo's change handler is detached while
    ''' the list is rebuilt and while daySet selects a day, and attached again at the end. Without
    ''' this, each index change made by daySet's loop would run listSet once.
    ''' </summary>
    Private Sub cmbDaySet()
        Dim strDayArr() As String = {}                                                  '日付取得用
        Dim iCnt As Integer = 0                                                         'ループカウンタ
        Try
            ' Holds 31 two-digit day strings. Each month case below copies a prefix of them.
            strDayArr = New String(30) {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", _
                                        "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", _
                                        "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"}
            Me.cmbDay.Items.Clear()
            RemoveHandler cmbDay.SelectedIndexChanged, AddressOf Me.cmbDay_SelectedIndexChanged
            '月毎に日付を追加
            Select Case cmbMonth.Text
                ' Months with 31 days take all 31 entries (indexes 0 to 30).
                Case "01", "03", "05", "07", "08", "10", "12"
                    For iCnt = 0 To UBound(strDayArr)
                        cmbDay.Items.Add(strDayArr(iCnt))
                    Next
                Case "02"
                    ' cmbNen.Text must convert to an Integer, or the error is reported through
                    ' errProc. When leapyear returns 29, indexes 0 to 28 are added (29 days);
                    ' otherwise indexes 0 to 27 are added (28 days).
                    If leapyear(CType(cmbNen.Text, Integer)) = 29 Then
                        For iCnt = 0 To 28
                            cmbDay.Items.Add(strDayArr(iCnt))
                        Next
                    Else
                        For iCnt = 0 To 27
                            cmbDay.Items.Add(strDayArr(iCnt))
                        Next
                    End If
                ' Any other month text, including an empty one, gets 30 days.
                Case Else
                    For iCnt = 0 To 29
                        cmbDay.Items.Add(strDayArr(iCnt))
                    Next
            End Select
            '日付設定
            If Not daySet() Then
                errProc("frmDenSearch-cmbDaySet", "日付位置セットに失敗しました")
            End If
            AddHandler cmbDay.SelectedIndexChanged, AddressOf Me.cmbDay_SelectedIndexChanged
        Catch ex As Exception
            errProc("frmInpDen-cmbDaySet", ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Turning on the day search enables cmbDay and resets it to today through cmbDaySet before the
    ''' list is rebuilt. getMei reads chkDay.Checked to choose between the month query and the day
    ''' query.
    ''' </summary>
    Private Sub chkDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDay.Click
        Dim strResult As String = Nothing                                           '文字列取得用
        Try
            If chkDay.Checked Then
                cmbDay.Enabled = True
            Else
                cmbDay.Enabled = False
            End If
            cmbDaySet()
            If cmbNen.Items.Count <> 0 And cmbMonth.Items.Count <> 0 And cmbDay.Items.Count <> 0 Then
                strResult = listSet()                                               'データリスト作成
            End If
        Catch ex As Exception
            errProc("frmInpDen-chkDay_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns today's date into a string and splits it on sMark. For a string in the form year,
    ''' month, day, part 2 is the day, for example "05". It then steps the day combo through each
    ''' entry until one matches that text. If the date string has fewer than three parts, the index
    ''' fails and the function returns False.
    ''' </summary>
    Private Function daySet() As Boolean
        Dim iCnt As Integer = 0
        Dim varToday() As String

        Try
            varToday = Split(System.DateTime.Today, sMark)
            For iCnt = 0 To cmbDay.Items.Count - 1              '日付一致サーチ
                ' Every step changes SelectedIndex. This is why cmbDaySet detaches the day handler
                ' before calling this function.
                cmbDay.SelectedIndex = iCnt
                If cmbDay.Text = varToday(2) Then Exit For
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region " リストダブルクリック処理 "
    ''' <summary>
    ''' Loads the selected slip into frmInpDen. When a row is selected, it moves the cursor to the
    ''' first line of the slip. It then disposes this form, which ends the search.
    ''' </summary>
    Private Sub tklist_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tklist.DoubleClick
        Try
            ' listSelect has usually loaded this slip already through SelectedIndexChanged.
            ' Calling it again makes sure the form shows the clicked row.
            If listSelect() Then
                If tklist.SelectedIndex <> -1 Then
                    If Not denFocus() Then
                        errProc("frmDenSearch-tklist_DoubleClick", "フォーカスセットに失敗しました")
                    End If
                End If
                Me.Dispose()                                                        '処理終了
            Else
                errProc("frmDenSearch-tklist_DoubleClick", "伝票データ表示に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmDenSearch-tklist_DoubleClick", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enter and Escape both accept the current row and close the form. With no row selected,
    ''' listSelect does nothing and the form simply closes.
    ''' </summary>
    Private Sub tklist_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tklist.KeyDown
        Try
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
                If listSelect() Then
                    If tklist.SelectedIndex <> -1 Then
                        If Not denFocus() Then
                            errProc("frmDenSearch-tklist_KeyDown", "フォーカスセットに失敗しました")
                        End If
                    End If
                    Me.Dispose()                                                    '処理終了
                Else
                    errProc("frmDenSearch-tklist_KeyDown", "伝票データ表示に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmDenSearch-tklist_KeyDown", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Moving through the list loads each selected slip into frmInpDen as a preview. Focus is then
    ''' put back on the list so the arrow keys keep browsing. With no selection, listSelect loads
    ''' nothing and returns True.
    ''' </summary>
    Private Sub tklist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tklist.SelectedIndexChanged
        Try
            If listSelect() Then
                tklist.Focus()
            Else
                errProc("frmDenSearch-tklist_SelectedIndexChanged", "伝票データ表示に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmDenSearch-tklist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as tklist_DoubleClick for the list on page 0.
    ''' </summary>
    Private Sub dlist_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dlist.DoubleClick
        Try
            If listSelect() Then
                If dlist.SelectedIndex <> -1 Then
                    If Not denFocus() Then
                        errProc("frmDenSearch-dlist_DoubleClick", "フォーカスセットに失敗しました")
                    End If
                End If
                Me.Dispose()                                                        '処理終了
            Else
                errProc("frmDenSearch-dlist_DoubleClick", "伝票データ表示に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmDenSearch-dlist_DoubleClick", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as tklist_KeyDown: Enter or Escape accepts the row and closes the form.
    ''' </summary>
    Private Sub dlist_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dlist.KeyDown
        Try
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
                If listSelect() Then
                    If dlist.SelectedIndex <> -1 Then
                        If Not denFocus() Then
                            errProc("frmDenSearch-dlist_KeyDown", "フォーカスセットに失敗しました")
                        End If
                    End If
                    Me.Dispose()                                                    '処理終了
                Else
                    errProc("frmDenSearch-dlist_KeyDown", "伝票データ表示に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmDenSearch-dlist_KeyDown", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same preview flow as tklist_SelectedIndexChanged.
    ''' </summary>
    Private Sub dlist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dlist.SelectedIndexChanged
        Try
            If listSelect() Then
                dlist.Focus()
            Else
                errProc("frmDenSearch-dlist_SelectedIndexChanged", "伝票データ表示に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmDenSearch-dlist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

#End Region

#Region " 検索ボタンクリック時処理 "
    ''' <summary>
    ''' Looks up a slip by the number typed in txtDenNo. IsNumeric also accepts decimal text, which
    ''' CType then rounds to a whole Long. The True argument makes DispMain check that the slip
    ''' exists before it clears the target page.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strResult As String = Nothing                                           '文字列取得用

        Try
            If Not IsNumeric(txtDenNo.Text) Then
                MsgBox("伝票Noを数値で入力して下さい。", MsgBoxStyle.Exclamation, "ARTeMiS")
                Exit Sub
            Else
                ' The number goes into DispMain's query as an unquoted value.
                strResult = DispMain(CType(txtDenNo.Text, Long), True)
                If strResult <> Nothing Then MsgBox(strResult, MsgBoxStyle.Exclamation, "ARTeMiS")
            End If
        Catch ex As Exception
            errProc("frmDenSearch-btnSearch_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region " リスト選択時処理 "
    ''' <summary>
    ''' Reads the slip number from the selected line of the visible list and passes it to DispMain.
    ''' The line is split on single spaces and part 1 is taken. For example, "2024/04/01 000123 …"
    ''' gives "000123", which CLng turns into 123. It returns True unless an exception is raised,
    ''' which the calling handler passes to errProc.
    ''' </summary>
    Private Function listSelect() As Boolean
        Dim strSplit() As String = {}                   'Split用配列
        Dim StrMsg As String = Nothing                  'Msg取得用
        Dim idx As Integer = 0                          'ループ用
        Dim lstBox As New ListBox

        Try
            If selPage.SelectedIndex = 0 Then
                lstBox = dlist
            Else
                lstBox = tklist
            End If
            With lstBox
                If .SelectedIndex <> -1 Then
                    strSplit = Split(.Text, " ")
                    ' Any message DispMain returns, such as a failed page clear, is shown here.
                    ' The function still returns True.
                    StrMsg = DispMain(CLng(strSplit(1)))
                    If StrMsg <> Nothing Then MsgBox(StrMsg, MsgBoxStyle.Exclamation, "ARTeMiS")
                End If
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " データディスプレイメイン "
    ''' <summary>ディスプレイメイン</summary>
    ''' <param name="lngDenKey">伝票key番号</param>
    ''' <param name="boolDenSearch">True:伝票番号検索 False:データピック</param>
    ''' <returns>エラーメッセージ 正常時はNothing</returns>
    ''' <remarks></remarks>
    Private Function DispMain(ByVal lngDenKey As Long, Optional ByVal boolDenSearch As Boolean = False) As String
        ' Loads one slip, by number, into the frmInpDen page for the current DenTab. With the
        ' search flag set, it first asks GetTrDenNo whether the slip exists. Without the flag,
        ' lngResult stays 0 and the check is skipped, because list rows come from existing data.
        ' It then clears the page and runs Disp1Main with a query for the slip's detail rows. It
        ' returns Nothing on success or a message for the user.
        Dim strSQL As String = Nothing                               'SQL取得用
        Dim strMsg As String = Nothing                              'メッセージ取得用
        Dim ret As Boolean
        ' Same mapping from tab index to kind code as in getMei.
        Dim seq() As String = {"1", "2", "3", "4"}  '伝票シーケンス
        Dim lngResult As Integer = 0                '伝票存在チェック用

        Try
            If boolDenSearch Then
                strSQL = "select * from FS50 where FS50010 ='" & seq(frmInpDen.DenTab.SelectedIndex) & "'"  '票種別指定
                strSQL = strSQL & " and FS50050 = " & lngDenKey            '伝票番号
                strSQL = strSQL & " and FS50260 <> '*'"
                ' This check does not filter on FS50060, so any row of the slip counts, including
                ' the listing row.
                strSQL = strSQL & " order by FS50050,FS50060"
                ' GetTrDenNo returns -1 when no row matches.
                lngResult = GetTrDenNo(strSQL)
            End If
            '画面初期化
            If lngResult = -1 Then
                strMsg = "指定された伝票がありません。"
                focusSet()
            Else
                ' Tab 0 clears the sales page, 1 the page handled by nyufrmClear, 2 the purchase
                ' page, and any other index the page handled by harfrmClear.
                If frmInpDen.DenTab.SelectedIndex = 0 Then                          '売上票1の場合
                    ret = urifrmClear(False)                                '売上票フォームメモリークリア
                ElseIf frmInpDen.DenTab.SelectedIndex = 1 Then
                    ret = nyufrmClear(False)                                '入荷票フォームメモリークリア
                ElseIf frmInpDen.DenTab.SelectedIndex = 2 Then
                    ret = shifrmClear(False)                                '仕入票フォームメモリークリア
                Else
                    ret = harfrmClear(False)                                'その他票フォームメモリークリア
                End If
                If Not (ret) Then
                    strMsg = "伝票フォームのクリアに失敗しました。"
                Else
                    '----------------------- 伝票データ取得SQLの作成 -----------------------
                    strSQL = Nothing
                    strSQL = "select * from FS50 where FS50010 ='" & seq(frmInpDen.DenTab.SelectedIndex) & "'"  '票種別指定
                    strSQL = strSQL & " and FS50050 = " & lngDenKey            '伝票番号
                    ' Leaves out the FS50060 = 99 row that getMei lists, so only the slip's own
                    ' lines reach the page.
                    strSQL = strSQL & " and FS50060 <> " & 99               '合計行を読み込まない
                    ' Also leaves out rows whose FS50120 holds the literal 'zeicode'.
                    strSQL = strSQL & " and FS50120 <> 'zeicode'"           '税番号以外のレコード
                    strSQL = strSQL & " order by FS50050,FS50060"
                    '-----------------------------------------------------------------------

                    '----------------------- 伝票データの読込・表示 ------------------------
                    If Not Disp1Main(strSQL) Then
                        strMsg = "データ表示に失敗しました。"
                    End If
                End If
            End If
            Return strMsg

        Catch ex As Exception
            Throw
        End Try
    End Function
#Region " 伝票番号フォーカスセット処理 "
    ''' <summary>
    ''' Selects all of txtDenNo's text and focuses the box, so the next number typed replaces the
    ''' old one.
    ''' </summary>
    Private Sub focusSet()
        With Me.txtDenNo
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
            .Select()                       '伝票番号にフォーカス
        End With
    End Sub
#End Region

#End Region

#Region " 閉じるボタンクリック時処理 "
    ''' <summary>
    ''' If either list has a selection, a slip has been loaded, so the cursor goes to its first
    ''' detail line. Otherwise the partner code on frmInpDen gets focus with its text selected.
    ''' Either way the form is then disposed.
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Try
            If dlist.SelectedIndex <> -1 Or tklist.SelectedIndex <> -1 Then
                If Not denFocus() Then
                    errProc("frmDenSearch-btnEnd_Click", "フォーカスセットに失敗しました")
                End If
            Else
                With frmInpDen.txtTrCode
                    .SelectionStart = 0
                    .SelectionLength = Len(.Text)
                    .Focus()
                End With
            End If
            Me.Dispose()
        Catch ex As Exception
            errProc("frmDenSearch-btnEnd_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region " データ表示処理 "

#Region " 伝票データメイン処理 "

    ''' <summary>仮伝票データ表示メイン処理</summary>
    ''' <param name="strSQL">SQLデータ</param>
    ''' <returns>Boolean True;正常終了 False;異常終了</returns>
    ''' <remarks></remarks>
    Private Function Disp1Main(ByVal strSQL As String) As Boolean
        ' Fetches the slip with fetchTran and hands the results to Disp1Sub. fetchTran fills four
        ' collections. Disp1Sub receives the header, FT41Arraylist as its FS41Array, and
        ' ListArrayList as its FS50ArrayList, so the detail rows shown come from ListArrayList and
        ' not from the local FS50ArrayList. The return value is set to True first, so a failed
        ' fetch or display is only reported through errProc and the function still returns True.
        ' Only an exception makes it return False.
        Dim FS50ArrayList As New ArrayList                                          'データ取得用ArrayList変数の定義(SQL作成)
        Dim hedArrayList As New hedType                                             'データ転送用変数の定義
        Dim FT41Arraylist As New ArrayList                                          '担当者マスタ取得用
        Dim strSearchKey As String = Nothing                                        'マスタ検索用キー
        Dim ListArrayList As New ArrayList                                          '担当者ArrayList

        Try
            Disp1Main = True                                                            '戻り値初期化
            '-----------------------------------------------------------伝票明細データの取得------------------------------------------------------------------******

            If Not fetchTran(strSQL, frmInpDen.DenTab.SelectedIndex, FS50ArrayList, FT41Arraylist, hedArrayList, ListArrayList) Then
                errProc("frmDenSearch-Disp1Main", "トランザクション取得に失敗しました。")
                Exit Function
            End If
            '-----------------------------------------------------------伝票明細データの表示------------------------------------------------------------------******

            If Not Disp1Sub(hedArrayList, FT41Arraylist, ListArrayList, frmInpDen.DenTab.SelectedIndex) Then errProc("frmDenSearch-Disp1Main", "データ表示に失敗しました。")

        Catch ex As Exception
            Disp1Main = False
        End Try
    End Function

#End Region


#Region " 伝票データ表示処理 "
    ''' <summary>仮伝票データ表示処理</summary>
    ''' <param name="hdTyP">伝票ヘッダーデータ</param>
    ''' <param name="FS41Array">担当者ArrayList</param>
    ''' <param name="FS50ArrayList">伝票明細データ</param>
    ''' <param name="intdenSw">データタブインデックス</param>
    ''' <returns>True;正常終了 False;異常終了</returns>
    ''' <remarks></remarks>
    Private Function Disp1Sub(ByRef hdTyP As hedType, ByRef FS41Array As ArrayList, _
                              ByRef FS50ArrayList As ArrayList, ByVal intdenSw As Integer) As Boolean
        ' Puts a fetched slip on frmInpDen. It clears the saved arrays, sets the date combos from
        ' the header date, fills the header fields, and then writes the detail rows to the page
        ' for intdenSw. On the line-based pages (tabs 0 and 2), row i goes to the controls ending
        ' in i + 1. On the other pages, the row's FS50020R value chooses the control. A row index
        ' or key with no matching control makes Controls return Nothing, so the assignment throws
        ' and the function returns False from the catch block.
        Dim i As Integer = 0                    'ループ用
        Dim wAdrs As String = Nothing
        Try
            Disp1Sub = True                     '戻り値初期化
            '-------------------------------------------------------- 伝票日付及ヘッダー表示--------------------------------------------------
            '最初にファームデータの全ての情報をクリアしておく。
            If Not clrSaveData() Then                                   '伝票データ格納配列クリア
                ' If the saved arrays cannot be cleared, nothing is displayed, and the function
                ' still returns True.
                errProc("frmDenSearch-Disp1Sub", "メモリークリアに失敗しました。")        'エラーハンドル
            Else
                If setNen(frmInpDen.cmbNen, hdTyP.typeDate, True, False) Then          '年設定
                    If setMdate(frmInpDen.cmbMonth, hdTyP.typeDate, True) Then              '月設定
                        If setDay(frmInpDen.cmbDay, hdTyP.typeDate) Then                    '日設定
                            ' The date is saved only after all three date combos have been set.
                            SaveDenDate(1) = hdTyP.typeDate                                 '伝票日付をセーブ
                            '-------------------ヘッダー明細の表示-------------------
                            If chkCopy.Checked Then
                                ' While the copy box is checked, the slip is shown under a new
                                ' number from GetDenNo instead of its own. D10 pads with zeros, so
                                ' 123 becomes "0000000123".
                                frmInpDen.txtDenNo.Text = String.Format("{0:D10}", GetDenNo(frmInpDen.DenTab.SelectedIndex))
                            Else
                                frmInpDen.txtDenNo.Text = String.Format("{0:D10}", hdTyP.typeDenNo) '伝票No
                            End If
                            frmInpDen.txtTrCode.Text = hdTyP.typeToriNo             '取引先コード
                            frmInpDen.txtTrName.Text = hdTyP.typeToriName           '取引先名
                            ' The two address parts are joined and then passed to tkAdrEdit.
                            wAdrs = hdTyP.typeToriJyu1 + hdTyP.typeToriJyu2          '取引先住所セット
                            Call tkAdrEdit(wAdrs)                                    '取引先住所編集
                            frmInpDen.txtTrShime.Text = shimeChar(hdTyP.typeToriShime)  '取引先締日
                            frmInpDen.txtTrYaku.Text = strYaku(hdTyP.typeToriKaisyu)    '取引先約区分
                            frmInpDen.txtTrZei.Text = zeiName(hdTyP.typeToriZei, False)    '取引先消費税端数処理コード
                            ' The staff combo is filled only for tabs 0 and 1. Other tabs get it
                            ' disabled.
                            If intdenSw <= 1 Then                                        '担当者
                                If Not tanSet(frmInpDen.cmbTanto, FS41Array, hdTyP.typeTanCode) Then errProc("frmDenSearch-Disp1Sub", "担当者設定に失敗しました")
                            Else
                                frmInpDen.cmbTanto.Enabled = False
                            End If

                            ' trKubSet runs only for tabs 0 and 2. The kubGp group is disabled on
                            ' tabs 1 and 3.
                            If intdenSw = 0 Or intdenSw = 2 Then
                                Call trKubSet(hdTyP.typeKub)
                            Else
                                frmInpDen.kubGp.Enabled = False
                            End If

                            '-------------------------------------------------------- 伝票明細データの表示 --------------------------------------------------
                            '-----------------------------------------------（売上実行）------------------------------------------------------------
                            If intdenSw = 0 Then                                        '売上実行タブの場合
                                For i = 0 To FS50ArrayList.Count - 1                        'FS50データ数分ループ
                                    With (frmInpDen.uriPage)
                                        ' Rows whose FS50010R is Nothing are skipped, but they
                                        ' still use up their line number, so later rows keep their
                                        ' positions.
                                        If FS50ArrayList.Item(i).FS50010R <> Nothing Then                   '対象レコードがある場合
                                            ' Line numbers start at 1: i = 0 fills uriSyCode1,
                                            ' uriSyName1 and the other controls ending in 1.
                                            .Controls("uriSyCode" & i + 1).Text = FS50ArrayList.Item(i).FS50120R    '実行対象レコードの商品コード表示
                                            .Controls("uriSyName" & i + 1).Text = FS50ArrayList.Item(i).FS50140R    '実行対象レコードの商品名表示
                                            .Controls("uriKikaku" & i + 1).Text = FS50ArrayList.Item(i).FS50150R    '実行対象レコードの商品規格表示
                                            .Controls("uriSu" & i + 1).Text = Format(FS50ArrayList.Item(i).FS50180R, editSu(0))    '実行対象レコードの数量表示
                                            .Controls("uriTan" & i + 1).Text = cvCharByte(FS50ArrayList.Item(i).FS50160R, 1, 6)    '実行対象レコードの単位表示
                                            .Controls("uriTanka" & i + 1).Text = Format(FS50ArrayList.Item(i).FS50190R, "#####0.00")    '実行対象レコードの単価表示
                                            .Controls("uriGenka" & i + 1).Text = Format(FS50ArrayList.Item(i).FS50210R, "#####0.00")    '実行対象レコードの原価表示
                                            .Controls("uriKin" & i + 1).Text = Format(FS50ArrayList.Item(i).FS50200R, "###,##0")    '実行対象レコードの金額表示
                                            .Controls("uriZei" & i + 1).Text = Strings.Left(SyzeiName(FS50ArrayList.Item(i).FS50170R), 1)    '実行対象レコードの税区分表示
                                            .Controls("uriTana" & i + 1).Text = cvCharByte(FS50ArrayList.Item(i).FS50110R, 1, 6)       '実行対象レコードの棚番号表示
                                            ' The first index 0 marks sales-tab values in the
                                            ' saved arrays, and i is the row.
                                            SaveSyCode(0, i) = FS50ArrayList.Item(i).FS50120R           '対象レコードの売上実行商品コード保存
                                            SaveSu(0, i) = FS50ArrayList.Item(i).FS50180R               '対象レコードの売上実行数量保存
                                            SaveTanka(0, i) = FS50ArrayList.Item(i).FS50190R            '対象レコードの売上実行単価保存
                                            SaveKin(0, i) = FS50ArrayList.Item(i).FS50200R              '対象レコードの売上実行金額保存
                                        End If                                  '対象レコードの表示終了
                                    End With
                                Next                                        'レコード表示ループエンド
                                '端数処理の表示
                                frmInpDen.txt売上税端数.Text = hdTyP.type税端数             '売上実行税端数
                                ' The rounding fields are filled before totalCmp runs, because
                                ' totalCmp reads txt売上税端数.
                                frmInpDen.txt売上金額端数.Text = hdTyP.type金額端数         '売上実行金額端数

                                '伝票データの合計チェック
                                If Not totalCmp() Then
                                    Exit Function
                                End If
                                ' The rate line only appears when the tax setting shown is "伝票".
                                ' It uses the rate for denDate(), which now reflects the slip's
                                ' date. For example, a rate of 0.1 is shown as "10.00".
                                If frmInpDen.txtTrZei.Text = "伝票" Then
                                    frmInpDen.txt売上税率.Text = "(税率;" & Format(syouhiZei(denDate(), False) * 100, "###0.00") & "%) " & 取引先税端数処理(hdTyP.type税端数)
                                Else
                                    frmInpDen.txt売上税率.Text = Nothing
                                End If
                                '売上備考設定
                                frmInpDen.uriPage.Controls("uriBikoh").Text = FS50ArrayList.Item(0).FS50230R

                                '-------------------------------------------------------- その他データ表示--------------------------------------------------
                            ElseIf intdenSw = 1 Then                                        '入荷実行タブの場合
                                For i = 0 To FS50ArrayList.Count - 1                        'FS50データ数分ループ
                                    If FS50ArrayList.Item(i).FS50010R <> Nothing Then                   '対象レコードがある場合
                                        ' Controls are picked by the row's FS50020R value instead
                                        ' of its position. For example, FS50020R "3" fills
                                        ' nyuBikoh3 and nyuKin3.
                                        frmInpDen.nyuPage.Controls.Item("nyuBikoh" & FS50ArrayList.Item(i).FS50020R).Text = FS50ArrayList.Item(i).FS50230R   '実行対象レコードの備考取得
                                        frmInpDen.nyuPage.Controls.Item("nyuKin" & FS50ArrayList.Item(i).FS50020R).Text = Format(FS50ArrayList.Item(i).FS50200R, "###,##0")       '実行対象レコードの金額取得
                                        'その他、売上からの逆仕訳の場合、取引締日、取引支払日をセット
                                        If FS50ArrayList.Item(i).FS50020R = "5" Then            '売掛金の場合(KEY5)
                                            frmInpDen.nyuGp.Controls.Item("nyuTgDate").Text = FS50ArrayList.Item(i).FS50240R    '入金予定日
                                            frmInpDen.nyuGp.Controls.Item("nyuTgNo").Text = FS50ArrayList.Item(i).FS50120R      '入金番号
                                            frmInpDen.nyuGp.Controls.Item("nyuTgBkName").Text = FS50ArrayList.Item(i).FS50140R '摘要名

                                        End If
                                    End If
                                Next

                            ElseIf intdenSw = 2 Then                                        '仕入実行タブの場合
                                For i = 0 To FS50ArrayList.Count - 1                        'FS50データ数分ループ
                                    With (frmInpDen.shiPage)
                                        If FS50ArrayList.Item(i).FS50010R <> Nothing Then                   '対象レコードがある場合
                                            .Controls("shiSyCode" & i + 1).Text = FS50ArrayList.Item(i).FS50120R    '実行対象レコードの商品コード表示
                                            .Controls("shiSyName" & i + 1).Text = FS50ArrayList.Item(i).FS50140R    '実行対象レコードの商品名表示
                                            .Controls("shiKikaku" & i + 1).Text = FS50ArrayList.Item(i).FS50150R    '実行対象レコードの商品規格表示
                                            .Controls("shiSu" & i + 1).Text = Format(FS50ArrayList.Item(i).FS50180R, editSu(0))    '実行対象レコードの数量表示
                                            .Controls("shiTan" & i + 1).Text = cvCharByte(FS50ArrayList.Item(i).FS50160R, 1, 6)    '実行対象レコードの単位表示
                                            .Controls("shiTanka" & i + 1).Text = Format(FS50ArrayList.Item(i).FS50190R, "#####0.00")    '実行対象レコードの単価表示
                                            .Controls("shiKin" & i + 1).Text = Format(FS50ArrayList.Item(i).FS50200R, "###,##0")    '実行対象レコードの金額表示
                                            .Controls("shiZei" & i + 1).Text = Strings.Left(SyzeiName(FS50ArrayList.Item(i).FS50170R), 1)    '実行対象レコードの税区分表示
                                            .Controls("shiTana" & i + 1).Text = cvCharByte(FS50ArrayList.Item(i).FS50110R, 1, 6)       '実行対象レコードの棚番号表示
                                            ' The first index 1 marks purchase-tab values in the
                                            ' same saved arrays that sales uses with index 0.
                                            SaveSyCode(1, i) = FS50ArrayList.Item(i).FS50120R           '対象レコードの仕入商品コード保存
                                            SaveSu(1, i) = FS50ArrayList.Item(i).FS50180R              '対象レコードの仕入数量保存
                                            SaveTanka(1, i) = FS50ArrayList.Item(i).FS50190R           '対象レコードの仕入単価保存
                                            SaveKin(1, i) = FS50ArrayList.Item(i).FS50200R              '対象レコードの仕入金額保存
                                        End If                                  '対象レコードの表示終了
                                    End With
                                Next                                        'レコード表示ループエンド
                                '端数処理の表示
                                frmInpDen.txt仕入税端数.Text = hdTyP.type税端数             '仕入税端数
                                frmInpDen.txt仕入金額端数.Text = hdTyP.type金額端数         '仕入金額端数

                                ' Same order as on the sales page: totals are computed from the
                                ' displayed lines, and a False result skips the rate line and the
                                ' remark.
                                If Not totalCmp() Then
                                    Exit Function
                                End If

                                If frmInpDen.txtTrZei.Text = "伝票" Then
                                    frmInpDen.txt仕入税率.Text = "(税率;" & Format(syouhiZei(denDate(), False) * 100, "###0.00") & "%) " & 取引先税端数処理(hdTyP.type税端数)
                                Else
                                    frmInpDen.txt仕入税率.Text = Nothing
                                End If
                                ' The remark comes from the first row. With no rows, Item(0)
                                ' throws and the function returns False.
                                frmInpDen.shiPage.Controls("shiBikoh").Text = FS50ArrayList.Item(0).FS50230R
                            Else
                                ' Tab 3, and any index other than 0 to 2, fills the harPage
                                ' controls by FS50020R, in the same way as the tab 1 branch.
                                For i = 0 To FS50ArrayList.Count - 1                        'FS50データ数分ループ
                                    If FS50ArrayList.Item(i).FS50010R <> Nothing Then                   '対象レコードがある場合
                                        frmInpDen.harPage.Controls.Item("harBikoh" & FS50ArrayList.Item(i).FS50020R).Text = FS50ArrayList.Item(i).FS50230R   '実行対象レコードの備考取得
                                        frmInpDen.harPage.Controls.Item("harKin" & FS50ArrayList.Item(i).FS50020R).Text = Format(FS50ArrayList.Item(i).FS50200R, "###,##0")       '実行対象レコードの金額取得
                                        'その他、売上からの逆仕訳の場合、取引締日、取引支払日をセット
                                        If FS50ArrayList.Item(i).FS50020R = "5" Then            '売掛金の場合(KEY5)
                                            frmInpDen.harGp.Controls.Item("harTgDate").Text = FS50ArrayList.Item(i).FS50240R    '入金予定日
                                            frmInpDen.harGp.Controls.Item("harTgNo").Text = FS50ArrayList.Item(i).FS50120R      '入金番号
                                            frmInpDen.harGp.Controls.Item("harTgBkName").Text = FS50ArrayList.Item(i).FS50140R '摘要名
                                        End If
                                    End If
                                Next
                            End If
                        Else
                            errProc("frmDenSearch-DispSub", "伝票日付表示に失敗しました")
                        End If
                    Else
                        errProc("frmDenSearch-DispSub", "伝票日付表示に失敗しました")
                    End If
                Else
                    errProc("frmDenSearch-DispSub", "伝票日付表示に失敗しました")       'エラーハンドル
                End If
            End If
        Catch ex As Exception
            Disp1Sub = False                                        'エラーハンドル
        End Try
    End Function

#End Region

#Region " 各種計 "

    Private Function totalCmp() As Boolean

        Dim iCnt As Integer
        Dim lngShouKin As Long = 0
        Dim lngBetsuKin As Long = 0        '別課税額
        Dim lngBetsuZei As Long = 0        '別課税額に対する消費税額
        Dim lngKakuZeiKin As Long = 0      '課税額
        Dim lngZei As Long = 0             '消費税額
        Dim lngtotScode As Long = 0        '売上課税額合計
        Dim lngtotZei As Long = 0          '消費税合計
        Dim sngRitsu As Single = 0         '比率

        Dim var端数処理 As String = Nothing

        Try
            ' Leaving here returns the default Boolean, False, and Disp1Sub treats that as a
            ' reason to stop.
            If frmInpDen.txtTrCode.Text = Nothing Then '取引先が設定されていない時

                Exit Function

            End If

            If frmInpDen.DenTab.SelectedIndex = 0 Then
                ' When blnKei returns False, the three totals are set to 0 instead of being
                ' computed.
                If blnKei(frmInpDen.DenTab.SelectedIndex) Then      '売上実行タブの場合
                    '------------------消費税計算 -------------------------------
                    For iCnt = 1 To 10

                        ' Only amounts that IsNumeric accepts are added. Text with group
                        ' separators, such as "1,000", passes the check and converts to 1000.
                        If IsNumeric(frmInpDen.uriPage.Controls("uriKin" & iCnt).Text) Then

                            lngShouKin += CType(frmInpDen.uriPage.Controls("uriKin" & iCnt).Text, Long)

                            If frmInpDen.uriPage.Controls("uriSyCode" & iCnt).Text <> Nothing Then

                                ' For a line with a product code, quantity times cost is computed
                                ' from the text. For example, "3" × "120.00" gives 360.
                                ' Non-numeric text here raises a conversion error.
                                lngBetsuKin = frmInpDen.uriPage.Controls("uriSu" & iCnt).Text * frmInpDen.uriPage.Controls("uriGenka" & iCnt).Text

                                ' Amount minus that cost. For example, 1000 − 360 gives 640, which
                                ' is added to lngBetsuZei. The 360 is added to lngtotScode.
                                lngKakuZeiKin = CType(frmInpDen.uriPage.Controls("uriKin" & iCnt).Text, Long) - lngBetsuKin

                                lngBetsuZei += lngKakuZeiKin

                                lngtotScode += lngBetsuKin

                            End If

                        End If

                    Next

                    ' Example: line amounts of 1000 and 2500 give a subtotal of "3,500".
                    frmInpDen.uriPage.Controls("uriSkei").Text = Format(lngShouKin, "###,##0")

                    var端数処理 = frmInpDen.txt売上税端数.Text

                    ' The tax depends on the partner setting, the slip date, the rounding text
                    ' shown on the page and the tab. It is not computed from the line sums above.
                    lngZei = zeiKin(取引先税通知Int(), denDate(), var端数処理, frmInpDen.DenTab.SelectedIndex, denDate())

                    ' zeiKin signals failure with -999999, and in that case the tax and grand
                    ' total fields are left unchanged.
                    If lngZei = -999999 Then
                        Return False
                    Else
                        frmInpDen.uriPage.Controls("uriZei").Text = Format(lngZei, "###,##0")
                    End If

                    ' Grand total = subtotal + tax. For example, 3500 + 350 is shown as "3,850".
                    frmInpDen.uriPage.Controls("uriGkei").Text = Format(lngShouKin + lngZei, "###,##0")

                    ' Example: 640 / 1000 × 100 gives 64. The zero checks prevent a division by
                    ' zero when the page has no amount.
                    If lngBetsuZei <> 0 And lngShouKin <> 0 Then
                        sngRitsu = lngBetsuZei / lngShouKin * 100
                    Else
                        sngRitsu = 0
                    End If
                    '------------------消費税計算 END-------------------------------

                Else    'EMPTYの場合は計算の必要はない

                    frmInpDen.uriPage.Controls("uriSkei").Text = 0
                    frmInpDen.uriPage.Controls("uriZei").Text = 0
                    frmInpDen.uriPage.Controls("uriGkei").Text = 0

                End If

            Else
                ' Every tab other than 0 uses the purchase page's controls here. Disp1Sub only
                ' calls this function for tabs 0 and 2.
                If blnKei(frmInpDen.DenTab.SelectedIndex) Then      '仕入れ実行タブの場合

                    ' Only the line amounts are summed here; no cost split is made as on the sales
                    ' page.
                    For iCnt = 1 To 10            '金額の総計を算出
                        If IsNumeric(frmInpDen.shiPage.Controls("shiKin" & iCnt).Text) Then
                            lngShouKin += CType(frmInpDen.shiPage.Controls("shiKin" & iCnt).Text, Long)
                        End If
                    Next
                    frmInpDen.shiPage.Controls("shiSkei").Text = Format(lngShouKin, "###,##0")

                    lngZei = zeiKin(取引先税通知Int(), denDate(), frmInpDen.txt仕入税端数.Text, frmInpDen.DenTab.SelectedIndex, denDate())

                    If lngZei = -999999 Then
                        Return False
                    Else
                        frmInpDen.shiPage.Controls("shiZei").Text = Format(lngZei, "###,##0")
                    End If
                    frmInpDen.shiPage.Controls("shiGkei").Text = Format(lngShouKin + lngZei, "###,##0")

                Else

                    frmInpDen.shiPage.Controls("shiSkei").Text = 0
                    frmInpDen.shiPage.Controls("shiZei").Text = 0
                    frmInpDen.shiPage.Controls("shiGkei").Text = 0

                End If

            End If

            Return True

        Catch ex As Exception
            Throw

        End Try

    End Function


#End Region

#Region " 伝票日付生成処理 "
    ''' <summary>CRT日付(期間検索用)を作成します。(西暦表示 yyyy.mm.dd)</summary>
    ''' <returns>伝票年月日</returns>
    ''' <remarks></remarks>
    Private Function denDate() As String
        ' Builds the date from frmInpDen's combos, not this form's, joins the parts with sMark and
        ' converts the result with cnvSeireki. Load uses this date to set the search combos, and
        ' Disp1Sub and totalCmp use it for the tax rate.
        Dim strDenDay As String = Nothing
        Try
            strDenDay = frmInpDen.cmbNen.Text & sMark
            strDenDay = strDenDay & frmInpDen.cmbMonth.Text & sMark
            strDenDay = strDenDay & frmInpDen.cmbDay.Text
            strDenDay = cnvSeireki(strDenDay)
            Return strDenDay
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " 該当項目へのフォーカスセット処理 "
    ''' <summary>フォーカスセット処理</summary>
    ''' <returns>True:正常終了</returns>
    ''' <remarks></remarks>
    Private Function denFocus() As Boolean
        ' Tab 0 focuses uriSyCode1 and tab 2 focuses shiSyCode1. Other tabs leave focus where it
        ' is. The function always returns True unless an exception is raised, which is rethrown.
        Try
            If frmInpDen.DenTab.SelectedIndex = 0 Then           'データタブが売上実行の場合
                frmInpDen.uriPage.Controls("uriSyCode" & 1).Focus()         '売上実行商品コードへフォーカスセット
            ElseIf frmInpDen.DenTab.SelectedIndex = 2 Then       'データタブが仕入実行の場合
                frmInpDen.shiPage.Controls("shiSyCode" & 1).Focus()         '仕入実行商品コードへフォーカスセット
            End If
            Return True                                         '正常終了へ
        Catch ex As Exception
            Throw                                               'エラートラップ
        End Try
    End Function
#End Region

#End Region

End Class
