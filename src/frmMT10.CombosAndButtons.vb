' Fills this form's combo boxes with closing-day, payment-term, tax and rounding choices, and
' converts the chosen display text back into the codes stored in tables. It also handles the
' toolbar's update, print, preview and exit buttons. In the setup functions, the current value
' comes first (or "--" when the code is blank), then the remaining choices, then usually a
' trailing "--", and index 0 is selected; kSet, ySet, zSet and hSet reverse those mappings.
' selTab's index (0 for 得意先, 1 for 仕入先) decides which code box, tables, list columns and
' TextChanged handlers are used. The update handler checks input with dataCheck and uses
' FETCHCLS.existCheck to test for duplicates or linked FS50 rows, then calls insSQL, updSQL or
' delSQL according to the checked radio button.
Partial Public Class frmMT10
    Inherits System.Windows.Forms.Form

    '検索結果を格納するコレクションの宣言

#Region "関数名：shimeDataSet"
    '機能:締日データーセット用関数
    '返り:True , False
    '引数:combo-name , 締日コード
    '機能説明
    '1.締日コードより締日文字に支換
    '2.変換した文字をコンボボックスに追加する
    '3.汎用ファイルにある他の締日データをコンボボックスに追加する
    '4.コンボボックスのアイテムに『---』を追加する
    '5.コンボボックスの初期値を『---』に設定する
    Private Function shimeDataSet(ByVal cmbName As ComboBox, _
                                  ByVal shimeCode As String) As Boolean

        Dim strSQL As String = Nothing
        Dim SearchArrayList As New ArrayList        '検索データーコレクション
        Dim iCt As Integer = 0
        Dim selText As String = Nothing
        '-------------------------------------------------------------------------------

        Try
            ' The result starts True and only the Catch sets it to False, so a failed fetchFS42
            ' still returns True and leaves the combo with just its first item.
            shimeDataSet = True
            With cmbName
                '初期化
                .Items.Clear()
                '締日コードより締日文字を設定
                If shimeCode = Space(1) Then
                    .Items.Add("--")
                Else
                    .Items.Add(COMMONMDL.shimeChar(shimeCode))
                End If

                ' The FS42 rows, ordered by FS42010, supply every closing day other than the
                ' current one.
                strSQL = "select * from FS42 order by FS42010"
                If FETCHCLS.fetchFS42(strSQL, SearchArrayList) Then
                    '汎用ファイルの基エリアより、他の締日データを作成
                    For iCt = 0 To SearchArrayList.Count - 1
                        ' Raw codes are compared before conversion with shimeChar, so the current
                        ' code is skipped here and appears only once, as the first item.
                        If SearchArrayList(iCt).FS42010R <> shimeCode Then     '１行目の重複なし
                            .Items.Add(COMMONMDL.shimeChar(SearchArrayList(iCt).FS42010R))
                        End If
                    Next iCt
                    ' The trailing "--" is added only when a code was given, because a blank code
                    ' already shows "--" first; this step runs only inside the successful-fetch
                    ' branch.
                    If shimeCode <> Space(1) Then
                        'アイテムに追加
                        .Items.Add("--")
                    End If
                End If

                'デフォルト時の設定
                .SelectedIndex = 0

                If shimeCode <> Space(1) Then
                    If selTab.SelectedIndex = 0 Then
                        selText = tkCode.Text
                    Else
                        selText = shiCode.Text
                    End If
                End If
            End With
        Catch ex As Exception
            shimeDataSet = False
        End Try

    End Function
#End Region

#Region "関数名：yakuDataSet"
    '機能:約定データーセット用関数
    '返り:True , False
    '引数:約定コード
    '機能説明
    '1.約定変換
    '2.約定文字に支換
    '3.変換した文字をコンボボックスに追加する
    '4.約定文字配列を内容を一覧に表示する(但し、追加時は選択した内容は除く)
    '5.コンボボックスのアイテムに『---』を追加する
    '6.コンボボックスの初期値を『---』に設定する
    Private Function yakuDataSet(ByVal cmbsightName As ComboBox, _
                                    ByVal cmbdayName As ComboBox, _
                                    ByVal sightCode As String) As Boolean
        Dim lYakName() As String = New String() {}
        Dim dayName As String = Nothing
        Dim iCt As Integer = 0

        '-------------------------------------------------------------------------------
        Try
            ' The result is False only when an exception is caught. An invalid first character in
            ' sightCode reaches the Catch this way.
            yakuDataSet = True
            ' An empty value is shown as blank, like a single space.
            If sightCode = Nothing Then sightCode = Space(1)

            '約定変換～約定名称変換
            If Strings.Right(sightCode, Len(sightCode) - 1) = "31" Then
                dayName = "末"
            Else
                dayName = Strings.Right(sightCode, Len(sightCode) - 1)
            End If

            '約定名称配列にデータセット
            lYakName = New String() {"当月", "翌月", "翌々", "3ケ月", "4ケ月"}

            With cmbsightName
                '初期化
                .Items.Clear()
                '約定名称を設定
                If Strings.Left(sightCode, 1) = Space(1) Then
                    .Items.Add("--")
                Else
                    ' The one-character string is implicitly converted to an Integer index into
                    ' lYakName. A non-digit, or a digit above 4, throws, and the Catch then
                    ' returns False.
                    .Items.Add(lYakName(Strings.Left(sightCode, 1)))
                End If

                '約定名称にある他のデータをデータセット
                For iCt = LBound(lYakName) To UBound(lYakName)
                    If Strings.Left(sightCode, 1) = Space(1) Then
                        .Items.Add(lYakName(iCt))
                    Else
                        ' Names are compared rather than indexes, so the current month name is
                        ' skipped in the loop and stays only as the first item.
                        If lYakName(iCt) <> lYakName(Strings.Left(sightCode, 1)) Then     '１行目の重複なし
                            .Items.Add(lYakName(iCt))
                        End If
                    End If
                Next iCt
                If Strings.Left(sightCode, 1) <> Space(1) Then
                    'アイテムに追加
                    .Items.Add("--")
                End If

                'デフォルト時の設定
                .SelectedIndex = 0
            End With

            ' The same array variable is reused for the day choices. Here "末" stands for day 31,
            ' which kSet turns back into "31" when saving.
            lYakName = New String() {"05", "10", "15", "20", "25", "末"}

            With cmbdayName
                '初期化
                .Items.Clear()
                '約定名称を設定
                If dayName = Space(1) Then
                    .Items.Add("--")
                Else
                    .Items.Add(dayName)
                End If

                '約定名称にある他のデータをデータセット
                For iCt = LBound(lYakName) To UBound(lYakName)
                    If dayName = Space(1) Then
                        .Items.Add(lYakName(iCt))
                    Else
                        ' The current day text is skipped, so a code ending in "15" lists "15"
                        ' first and then 05, 10, 20, 25 and 末.
                        If lYakName(iCt) <> dayName Then           '１行目の重複なし
                            .Items.Add(lYakName(iCt))
                        End If
                    End If
                Next iCt
                If dayName <> Space(1) Then
                    'アイテムに追加
                    .Items.Add("--")
                End If

                'デフォルト時の設定
                .SelectedIndex = 0
            End With
        Catch ex As Exception
            yakuDataSet = False
        End Try

    End Function
#End Region

#Region "関数名：kSet"
    '機能:締日変換F → テーブル格納用
    '返り:String
    '引数:数値
    '機能説明
    '1.数値チェック
    '   "末"の場合 → "31"
    '   "--"の場合 → " "
    '   " "の場合 → " "
    '   ""の場合 → " "
    Private Function kSet(ByVal numData As String) As String

        Try
            ' kSet reverses the day display from yakuDataSet. "末" becomes "31", the three blank
            ' forms become one space, and any other text, such as "15", is returned unchanged.
            If numData = "末" Then
                kSet = "31"
            ElseIf numData = "--" Or numData = Space(1) Or numData = "" Then
                kSet = Space(1)
            Else
                kSet = numData
            End If
        Catch ex As Exception
            Throw
        End Try

    End Function
#End Region

#Region "関数名：ySet"
    '機能:約定変換F → テーブル格納用
    '返り:String
    '引数:文字列
    '機能説明
    '1.文字列チェック
    '   "--"の場合 yak = " "
    '   "　"の場合 yak = " "
    '   配列内に一致しない場合 yak = " "
    Private Function ySet(ByVal sData As String) As String
        Dim lYakName() As String = New String() {}
        Dim iCt As Integer = 0

        Try
            'エリアセット～約定名称配列にデータセット
            lYakName = New String() {"当月", "翌月", "翌々", "3ケ月", "4ケ月"}

            ' ySet returns the array position as text, so "翌々" gives "2". This is the same index
            ' that yakuDataSet reads from the first character of the code. "--", a space or any
            ' other unknown text falls through to a single space.
            For iCt = LBound(lYakName) To UBound(lYakName)
                If lYakName(iCt) = sData Then
                    ySet = CStr(iCt)
                    Exit Function
                End If
            Next iCt
            ySet = Space(1)

        Catch ex As Exception
            Throw
        End Try

    End Function
#End Region

#Region "関数名：zSet"
    '機能:ZANKIN-AREA 表示 → テーブル格納用
    '返り:String
    '引数:文字列
    '機能説明
    '1.データ取得時の変換
    '   "伝票"なら       → 1
    '   "請求"なら       → 2
    '   "非課税"なら     → 3
    Private Function zSet(ByVal zData As String) As String
        Dim lZanName() As String = New String() {}
        Dim iCt As Integer = 0


        Try
            'エリアセット～売上区分名称配列にデータセット
            lZanName = New String() {"伝票", "請求", "非課税"}

            For iCt = LBound(lZanName) To UBound(lZanName)
                If lZanName(iCt) = zData Then
                    ' With implicit conversion, CStr(iCt) + 1 is numeric addition, so "請求" at
                    ' index 1 yields 2, stored as "2". The results are "1" to "3", one above the
                    ' array position.
                    zSet = CStr(iCt) + 1
                    Exit Function
                End If
            Next iCt
            ' Any text not in the list, including "--", becomes a single space.
            zSet = Space(1)
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "関数名 : hSet"
    '機能 : 補正文字返し  → テーブル格納用
    '返り : String
    '引数 : 補正文字
    '機能説明
    '1.補正文字設定
    Private Function hSet(ByVal hData As String) As String
        Dim sSec As String
        Dim lHosei() As String = New String() {}
        Dim iCt As Integer = 0

        Try
            lHosei = New String() {"四捨五入", "切捨て", "切上げ"}

            For iCt = LBound(lHosei) To UBound(lHosei)
                If lHosei(iCt) = hData Then
                    ' This uses the same one-based mapping as zSet, so "切捨て" at index 1 returns
                    ' "2".
                    sSec = CStr(iCt) + 1
                    Return sSec
                End If
            Next iCt
            ' When nothing matches, including "--", the result is "000", which hDataSet treats as
            ' "no rounding set", just like a single space.
            sSec = CStr("000")
        Catch ex As Exception
            Throw
        End Try
        Return sSec
    End Function
#End Region

#Region "関数名：zeiDataSet"
    '機能:消費税区分セット用関数
    '返り:True , False
    '引数名 : cmbName
    '        zeiCode 消費税コード
    '機能説明
    '1.消費税文字に支換
    '2.変換した文字をコンボボックスに追加する
    '3.消費税文字配列の内容を一覧に表示する(但し、追加時は選択した内容は除く)
    '4.コンボボックスのアイテムに『---』を追加する
    '5.コンボボックスの初期値を『---』に設定する
    Private Function zeiDataSet(ByVal cmbName As ComboBox, _
                                ByVal zeiCode As String) As Boolean

        Dim lZeiName() As String = New String() {}
        Dim iCt As Integer = 0

        '-------------------------------------------------------------------------------
        Try
            zeiDataSet = True

            '消費税名称配列にデータセット
            lZeiName = New String() {"伝票", "請求", "非課税"}

            '取引先作成状態にあった条件を追加
            If selTab.SelectedIndex = 0 Then
                ' The selected tab's tax-combo TextChanged handler is detached while its items are
                ' cleared and reselected, so those changes do not run the handler. Which handler
                ' is detached follows selTab, not cmbName.
                RemoveHandler cmbtkZei.TextChanged, AddressOf cmbtkZei_TextChanged
            Else
                RemoveHandler cmbshiZei.TextChanged, AddressOf cmbShiZei_TextChanged
            End If

            With cmbName
                '初期化
                .Items.Clear()
                '消費税名称を設定
                If zeiCode = Space(1) Then
                    .Items.Add("--")
                Else
                    .Items.Add(COMMONMDL.zeiName(zeiCode, True))
                End If

                '消費税名称にある他のデータをデータセット
                For iCt = LBound(lZeiName) To UBound(lZeiName)
                    ' COMMONMDL.zeiName is called on every pass, and any fixed name equal to the
                    ' current value's name is skipped so that it appears only as the first item.
                    If lZeiName(iCt) = COMMONMDL.zeiName(zeiCode, True) Then          '１行目の重複なし
                    Else
                        .Items.Add(lZeiName(iCt))
                    End If
                Next iCt
                If zeiCode <> Space(1) Then
                    'アイテムに追加
                    .Items.Add("--")
                End If

                'デフォルト時の設定
                .SelectedIndex = 0
            End With

            '取引先作成状態にあった条件を追加

            If selTab.SelectedIndex = 0 Then
                ' The handler is attached again only after SelectedIndex is set, so the handler
                ' sees only later user changes.
                AddHandler cmbtkZei.TextChanged, AddressOf cmbtkZei_TextChanged
            Else
                AddHandler cmbshiZei.TextChanged, AddressOf cmbShiZei_TextChanged
            End If
        Catch ex As Exception
            zeiDataSet = False
        End Try

    End Function
#End Region

#Region "関数名 : hDataSet"
    '機能 : 補正文字返し
    '返り : True , False
    '引数 : 補正区分
    '機能説明
    '1.補正文字設定
    Private Function hDataSet(ByVal cmbKhName As ComboBox, _
                            ByVal cmbZhName As ComboBox, _
                                ByVal strKh As String, _
                                ByVal strZh As String) As Boolean
        Dim lHosei() As String = New String() {}
        Dim iCt As Integer = 0
        Try
            hDataSet = True
            'セットエリア～補正名称配列にデータセット
            lHosei = New String() {"四捨五入", "切捨て", "切上げ"}

            '四捨五入
            With cmbKhName
                '初期化
                .Items.Clear()
                '補正名称を設定
                If strKh = "000" Or strKh = Space(1) Then
                    .Items.Add("--")
                Else
                    .Items.Add(hData(strKh))
                End If

                '補正名称にある他のデータをデータセット
                For iCt = LBound(lHosei) To UBound(lHosei)
                    ' The list entry equal to hData of the current code is skipped, so it appears
                    ' only once, at the top.
                    If lHosei(iCt) = hData(strKh) Then '１行目の重複なし
                    Else
                        .Items.Add(lHosei(iCt))
                    End If
                Next iCt
                If strKh <> "000" AndAlso strKh <> Space(1) Then
                    'アイテムに追加
                    .Items.Add("--")
                End If

                'デフォルト時の設定
                .SelectedIndex = 0
            End With

            '内税
            With cmbZhName
                '初期化
                .Items.Clear()
                '補正名称を設定
                If strZh = "000" Or strZh = Space(1) Then
                    .Items.Add("--")
                Else
                    .Items.Add(hData(strZh))
                End If

                '補正名称にある他のデータをデータセット
                For iCt = LBound(lHosei) To UBound(lHosei)
                    If lHosei(iCt) = hData(strZh) Then '１行目の重複なし
                    Else
                        .Items.Add(lHosei(iCt))
                    End If
                Next iCt
                If strZh <> "000" AndAlso strZh <> Space(1) Then
                    'アイテムに追加
                    .Items.Add("--")
                End If

                'デフォルト時の設定
                .SelectedIndex = 0
            End With
        Catch ex As Exception
            hDataSet = False
        End Try
    End Function
#End Region

#Region "toolsripボタン：toolstripUpd_Click　処理"
    Private Sub toolstripUpd_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs)

        Dim fromTo As String
        Dim strSQL As String = Nothing
        Dim inpAns As String = Nothing
        '-------------------------------------------------------------------------------------
        Try

            ' fromTo is used only to build the customer-deletion confirmation text.
            If selTab.SelectedIndex = 0 Then
                fromTo = "得意先"
            Else
                fromTo = "仕入先"
            End If

            '押されたボタンを調査
            If selTab.SelectedIndex = 0 Then
                '得意先の場合
                '-----------------------------
                If opent.Checked Then
                    'コードが未入力の場合
                    If Me.tkCode.Text = Nothing Then
                        MsgBox("得意先コードが入力されていません", MsgBoxStyle.Exclamation, "取引先作成")
                        Exit Sub
                    End If

                    'データチェック
                    If dataCheck() <> Nothing Then
                        MsgBox(dataCheck(), MsgBoxStyle.Information, "取引先作成")
                        Exit Sub
                    End If

                    'データが未登録か調査
                    strSQL = "select * from FT10 where FT10010 = '" & Replace(Me.tkCode.Text, "'", "''") & "'"
                    ' The insert runs only when no FT10 row already has this code; otherwise the
                    ' user is told about the duplicate and focus returns to the code box.
                    If FETCHCLS.existCheck(strSQL) = False Then
                        If insSQL() = False Then
                            errProc("frmMT10-cmdupd_Click", "ﾃﾞｰﾀ追加に失敗しました。")
                        End If
                    Else
                        MsgBox("コードが重複しています", MsgBoxStyle.Exclamation, "取引先作成")
                        Me.tkCode.Focus()
                    End If

                ElseIf opsyu.Checked Then
                    'データチェック
                    If dataCheck() <> Nothing Then
                        MsgBox(dataCheck(), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "取引先作成")
                        Exit Sub
                    End If

                    If updSQL() = False Then
                        errProc("frmMT10-toolstripUpd_Click", "ﾃﾞｰﾀ修正に失敗しました。")
                    End If

                ElseIf opdel.Checked Then

                    'データチェック
                    If dataCheck() <> Nothing Then
                        MsgBox(dataCheck(), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "取引先作成")
                        Exit Sub
                    End If

                    '売掛に存在しているか調査、存在している場合は削除キャンセル
                    strSQL = "select * from FS50 where FS50010 <= '2'"
                    strSQL = strSQL & " and FS50070 = '" & Replace(Me.tkCode.Text, "'", "''") & "'"
                    If FETCHCLS.existCheck(strSQL) = True Then
                        MsgBox("売掛データに登録済みの為、削除不可です。", MsgBoxStyle.Exclamation, "取引先作成")
                        Exit Sub
                    Else
                        ' The MsgBox result is stored in a String and compared with vbYes through
                        ' implicit conversion, so delSQL runs only when Yes is chosen.
                        inpAns = MsgBox(fromTo & "削除を実行します", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "取引先作成")

                        If inpAns = vbYes Then
                            If delSQL() = False Then
                                errProc("frmMT10-toolstripUpd_Click", "ﾃﾞｰﾀ削除に失敗しました。")
                            End If
                        End If
                    End If
                End If

            Else

                '仕入先の場合
                '-----------------------------
                If opent.Checked Then
                    'コードが未入力の場合
                    If Me.shiCode.Text = Nothing Then
                        MsgBox("仕入先コードが入力されていません", MsgBoxStyle.Exclamation, "取引先作成")
                        Exit Sub
                    End If

                    'データチェック
                    If dataCheck() <> Nothing Then
                        MsgBox(dataCheck(), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "取引先作成")
                        Exit Sub
                    End If

                    'データが未登録か調査
                    strSQL = "select * from FS10 where FS10010 = '" & Replace(Me.shiCode.Text, "'", "''") & "'"
                    If FETCHCLS.existCheck(strSQL) = False Then
                        If insSQL() = False Then
                            errProc("frmMT10-toolstripUpd_Click", "ﾃﾞｰﾀ追加に失敗しました。")
                        End If
                    Else
                        MsgBox("コードが重複しています", MsgBoxStyle.Exclamation, "取引先作成")
                        Me.shiCode.Focus()
                    End If

                ElseIf opsyu.Checked Then

                    'データチェック
                    If dataCheck() <> Nothing Then
                        MsgBox(dataCheck(), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "取引先作成")
                        Exit Sub
                    End If

                    If updSQL() = False Then
                        errProc("frmMT10-toolstripUpd_Click", "ﾃﾞｰﾀ修正に失敗しました。")
                    End If

                ElseIf opdel.Checked Then
                    'データチェック
                    If dataCheck() <> Nothing Then
                        MsgBox(dataCheck(), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "取引先作成")
                        Exit Sub
                    End If

                    If selTab.SelectedIndex = 0 Then
                        '得意先の場合
                        '売掛に存在しているか調査、存在している場合は削除キャンセル
                        strSQL = "select * from FS50 where FS50010 <= '2'"
                        strSQL = strSQL & " and FS50070 = '" & Replace(Me.tkCode.Text, "'", "''") & "'"
                        If FETCHCLS.existCheck(strSQL) = True Then
                            MsgBox("売掛データに登録済みの為、削除不可です。", MsgBoxStyle.Exclamation, "取引先作成")
                            Exit Sub
                        Else
                            inpAns = MsgBox(fromTo & "削除を実行します", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "取引先作成")

                            If inpAns = vbYes Then
                                If delSQL() = False Then
                                    errProc("frmMT10-toolstripUpd_Click", "ﾃﾞｰﾀ削除に失敗しました。")
                                End If
                            End If
                        End If
                    Else
                        '仕入先の場合
                        '買掛に存在しているか調査、存在している場合は削除キャンセル
                        strSQL = "select * from FS50 where FS50010 >= '3'"
                        strSQL = strSQL & " and FS50070 = '" & Replace(Me.shiCode.Text, "'", "''") & "'"
                        If FETCHCLS.existCheck(strSQL) = True Then
                            MsgBox("買掛データに登録済みの為、削除不可です。", MsgBoxStyle.Exclamation, "取引先作成")
                            Exit Sub
                        Else
                            inpAns = MsgBox("仕入先削除を実行します", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "取引先作成")

                            If inpAns = vbYes Then
                                If delSQL() = False Then
                                    errProc("frmMT10-toolstripUpd_Click", "ﾃﾞｰﾀ削除に失敗しました。")
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any unexpected exception is passed with its full text to errProc, and the handler
            ' returns without retrying.
            errProc("frmMT10-toolstripUpd_Click", ex.ToString)
            Exit Sub
        End Try

    End Sub
#End Region

#Region "toolstripボタン：toolstripExcelPut_Click　処理"
    Private Sub toolstripExcelPut_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs)

        Dim manName As String = Nothing
        Dim fromTo() As String = New String() {"得意先", "仕入先"}      '印刷項目表示用

        Try

            'データを印刷してもよろしいですか？
            manName = MsgBox(fromTo(selTab.SelectedIndex) + "データ印刷を開始します", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "取引先作成")

            If manName = vbYes Then
                If sheetPrint(False) = False Then
                    errProc("frmMT10-toolstripExcelPut_Click", "取引先印刷に失敗しました。")
                End If
            End If

        Catch ex As Exception
            errProc("frmMT10-toolstripExcelPut_Click", ex.ToString)
            Exit Sub
        End Try

    End Sub
#End Region

#Region "toolstripボタン：toolstripExcelPreView_Click　処理"
    Private Sub toolstripExcelPreView_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs)

        Dim manName As String = Nothing
        Dim fromTo() As String = New String() {"得意先", "仕入先"}      '印刷項目表示用

        Try
            'データをプレビューしてもよろしいですか？
            manName = MsgBox(fromTo(selTab.SelectedIndex) + "データプレビューを開始します", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "取引先作成")

            If manName = vbYes Then
                ' This is the same flow as printing, except that sheetPrint receives True.
                If sheetPrint(True) = False Then
                    errProc("frmMT10-toolstripExcelPreView_Click", "取引先プレビューに失敗しました。")
                End If
            End If

        Catch ex As Exception
            errProc("frmMT10-toolstripExcelPreView_Click", ex.ToString)
            Exit Sub
        End Try

    End Sub
#End Region


#Region "toolstripボタン：toolstripEnd_Click　処理"
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs)

        Try
            ' Disposing the form closes it and releases its controls.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmMT10-toolstripEnd_Click", ex.ToString)
            Exit Sub
        End Try
    End Sub
#End Region

#Region "ListView 印刷行サブ"
    Private Function viewInit() As Boolean

        Try
            ' The column layout is rebuilt from scratch each time, so it always matches the
            ' currently selected tab.
            With printView
                .Columns.Clear()
                .Width = 690
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True

                ' Both layouts add up to 685 pixels of columns within the 690-pixel view.
                ' Customers get 11 columns, including 担当者; suppliers get 10, with wider name and
                ' フリガナ columns instead.
                If selTab.SelectedIndex = 0 Then
                    .Columns.Add("ｺｰﾄﾞ", 50, HorizontalAlignment.Left)
                    .Columns.Add("得意先名", 100, HorizontalAlignment.Left)
                    .Columns.Add("フリガナ", 60, HorizontalAlignment.Left)
                    .Columns.Add("担当者", 60, HorizontalAlignment.Left)
                    .Columns.Add("〒", 40, HorizontalAlignment.Left)
                    .Columns.Add("住所１", 100, HorizontalAlignment.Left)
                    .Columns.Add("住所２", 100, HorizontalAlignment.Left)
                    .Columns.Add("締", 30, HorizontalAlignment.Center)
                    .Columns.Add("約定", 50, HorizontalAlignment.Left)
                    .Columns.Add("税", 30, HorizontalAlignment.Center)
                    .Columns.Add("期首残高", 65, HorizontalAlignment.Right)
                Else
                    .Columns.Add("ｺｰﾄﾞ", 50, HorizontalAlignment.Left)
                    .Columns.Add("仕入先名", 140, HorizontalAlignment.Left)
                    .Columns.Add("フリガナ", 80, HorizontalAlignment.Left)
                    .Columns.Add("〒", 40, HorizontalAlignment.Left)
                    .Columns.Add("住所１", 100, HorizontalAlignment.Left)
                    .Columns.Add("住所２", 100, HorizontalAlignment.Left)
                    .Columns.Add("締", 30, HorizontalAlignment.Center)
                    .Columns.Add("約定", 50, HorizontalAlignment.Left)
                    .Columns.Add("税", 30, HorizontalAlignment.Center)
                    .Columns.Add("期首残高", 65, HorizontalAlignment.Right)
                End If
            End With
            viewInit = True
        Catch ex As Exception

            ' Errors are rethrown, so the caller reports the failure rather than getting False
            ' back.
            Throw
        End Try

    End Function
#End Region

#Region "Texボックスの文字内容を範囲指定にする"
    Private Sub TextBox_GotFocus(ByVal sender As Object, _
                                 ByVal e As System.EventArgs)

        '発生元のコントロールを取得する
        Dim txt As TextBox = _
            TryCast(sender, TextBox)

        ' If sender is not a TextBox, TryCast leaves txt as Nothing, and the resulting exception
        ' is reported through errProc.
        Try
            With txt
                .SelectionStart = 0
                ' Selecting from 0 for the full length means typing replaces the whole value when
                ' the box gains focus.
                .SelectionLength = Len(.Text)
            End With
        Catch ex As Exception
            errProc("frmMT10-TextBox_GotFocus", ex.ToString)
        End Try
    End Sub
#End Region

#Region "初期取引先データセット取得"
    Private Sub intDataStat()

        Dim rtn As Boolean

        Dim iCt As Integer

        ' fetchFT10Int fills the shared FS41ArrayList and FS42ArrayList. Its return value is
        ' overwritten by the row-count test below, and because the call sits before the Try, its
        ' exceptions propagate directly.
        rtn = FETCHCLS.fetchFT10Int(FS41ArrayList, FS42ArrayList)
        Try
            If FS41ArrayList.Count = 0 Then
                rtn = False
            Else
                rtn = True

                ' Each FS41010R is appended to FS41IndexArray in list order, so a position in that
                ' array matches the same position in FS41ArrayList. The array is not cleared here.
                For iCt = 0 To FS41ArrayList.Count - 1
                    FS41IndexArray.Add(FS41ArrayList(iCt).FS41010R)
                Next iCt
            End If

            ' On the customer tab, the entry, edit and delete options and the update button are
            ' enabled only when FS41 returned rows; on the supplier tab they are always enabled.
            If selTab.SelectedIndex = 0 Then
                opent.Enabled = rtn
                opsyu.Enabled = rtn
                opdel.Enabled = rtn
                toolStripItemUpd.Enabled = rtn
            Else
                opent.Enabled = True
                opsyu.Enabled = True
                opdel.Enabled = True
                toolStripItemUpd.Enabled = True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

End Class
