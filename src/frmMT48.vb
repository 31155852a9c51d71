''' <summary>
''' Maintains four lists of remark texts in table FS48, one per tab. Column FS48010 holds the tab
''' index plus one, as a code from '1' to '4', and FS48020 holds the text. The option buttons opent,
''' opsyu and opdel choose new-entry, modify or delete mode; each mode change clears the current
''' box, reloads the list through listDisp and sets the box's read-only state through txtLock.
''' Choosing a list item shows its text through dataDisp. The toolbar's update button validates with
''' dataCheck and then runs insSQL, updSQL or delSQL for the mode. Per-tab ArrayLists cache fetched
''' rows and go along with every query, while intIndex carries the chosen list position from the
''' selection handlers to updSQL.
''' </summary>
Public Class frmMT48
    '   処理概要：備考表設定処理
    '============================================================================
    Dim intIndex As Integer         ' 選択レコード番号保持

    '   配列宣言
    Dim uriArray As New ArrayList()
    ''' <summary>
    ''' The four lists cache rows per tab in tab order, following the tab comments in txtLock:
    ''' sales, deposits, purchases, payments. listDisp queries the database only while a tab's list
    ''' is empty, and each list is passed to exeSQL with every write to that tab's rows.
    ''' </summary>
    Dim nyuArray As New ArrayList()
    Dim shiArray As New ArrayList()
    Dim harArray As New ArrayList()

    ' ツールバーボタンをクラスモジュール変数として定義
    Dim toolStripItemUpd As New ToolStripButton
    ''' <summary>
    ''' The toolbar buttons are fields so toolStripMenuSet can set them up and attach their Click
    ''' handlers once, at load.
    ''' </summary>
    Dim toolStripItemEnd As New ToolStripButton

    '   ロード処理
    Private Sub frmMT48_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '   初期値設定
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            '   メニュー作成
            toolStripMenuSet(ToolStrip)
            '   テキストボックス制限
            Dim T As TabPage
            Dim C As Object
            ' Every TextBox placed directly on a tab page gets the select-all focus handler and an
            ' empty ContextMenuStrip, which stands in for the standard edit menu so right-clicking
            ' shows nothing; boxes nested inside other containers on a page are not reached by
            ' this loop.
            For Each T In selTab.TabPages
                For Each C In T.Controls
                    If TypeOf C Is TextBox Then
                        AddHandler DirectCast(C, TextBox).GotFocus, AddressOf Me.TextBox_GotFocus
                        CType(C, TextBox).ContextMenuStrip = New ContextMenuStrip()
                    End If
                Next C
            Next T

            '   新規登録選択時初期処理発動
            opent.Checked = True

        Catch ex As Exception
            errProc("frmMT48-Load", ex.ToString)
        End Try
    End Sub


    '   タブ選択処理
    Private Sub selTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selTab.Click
        ' The list is reloaded and the read-only state of the newly shown tab follows the mode.
        ' The box contents are left as they were.
        Try
            ' listDisp resets intIndex, so after a tab switch a modify has to start with a fresh
            ' list selection.
            If listDisp() = False Then
                errProc("frmMT48-selTab_Click", "リスト表示に失敗しました。")
            End If
            If txtLock() = False Then
                errProc("frmMT48-selTab_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmMT48-selTab_Click", ex.ToString)
        End Try
    End Sub


    '   ｒｉｓｔ売上表示ボックス選択
    Private Sub urilist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles urilist.SelectedIndexChanged
        Try
            ' The count guard skips events that leave no item selected, so dataDisp is only asked
            ' for the text of an existing entry.
            If urilist.SelectedIndices.Count > 0 Then
                ' The position is kept only in modify mode; updSQL uses it to pick which list row
                ' is replaced by the edited box text, and every listDisp call resets it to -1.
                If opsyu.Checked = True Then
                    intIndex = urilist.SelectedIndex    '選択レコード番号を保持
                End If
                ' The list shows the stored text itself, so the item's text serves as the lookup
                ' key in dataDisp.
                If dataDisp(urilist.Text) = False Then
                    errProc("frmMT48-urilist_SelectedIndexChanged", "選択ﾃﾞｰﾀ表示に失敗しました。")
                End If
            End If
        Catch ex As Exception
            errProc("frmMT48-urilist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub


    '   ｒｉｓｔ入金表示ボックス選択
    Private Sub nyulist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nyulist.SelectedIndexChanged
        Try
            ' Same flow as the sales list, for the deposit tab, whose rows carry code '2'.
            If nyulist.SelectedIndices.Count > 0 Then
                If opsyu.Checked = True Then
                    intIndex = nyulist.SelectedIndex    '選択レコード番号を保持
                End If
                If dataDisp(nyulist.Text) = False Then
                    errProc("frmMT48-nyulist_SelectedIndexChanged", "選択ﾃﾞｰﾀ表示に失敗しました。")
                End If
            End If
        Catch ex As Exception
            errProc("frmMT48-nyulist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub


    '   ｒｉｓｔ仕入表示ボックス選択
    Private Sub shilist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shilist.SelectedIndexChanged
        Try
            ' Same flow as the sales list, for the purchase tab, whose rows carry code '3'.
            If shilist.SelectedIndices.Count > 0 Then
                If opsyu.Checked = True Then
                    intIndex = shilist.SelectedIndex    '選択レコード番号を保持
                End If
                If dataDisp(shilist.Text) = False Then
                    errProc("frmMT48-shilist_SelectedIndexChanged", "選択ﾃﾞｰﾀ表示に失敗しました。")
                End If
            End If
        Catch ex As Exception
            errProc("frmMT48-shilist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub


    '   ｒｉｓｔ支払表示ボックス選択
    Private Sub harlist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles harlist.SelectedIndexChanged
        Try
            ' Same flow as the sales list, for the payment tab, whose rows carry code '4'.
            If harlist.SelectedIndices.Count > 0 Then
                If opsyu.Checked = True Then
                    intIndex = harlist.SelectedIndex    '選択レコード番号を保持
                End If
                If dataDisp(harlist.Text) = False Then
                    errProc("frmMT48-harlist_SelectedIndexChanged", "選択ﾃﾞｰﾀ表示に失敗しました。")
                End If
            End If
        Catch ex As Exception
            errProc("frmMT48-harlist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub


    '   新規登録選択
    Private Sub opent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opent.Click
        Try
            ' initClr already reloads the list; this second listDisp call repeats the reload,
            ' which in new mode again empties the list and resets intIndex.
            If initClr() = True Then
                If listDisp() <> True Then
                    errProc("frmMT48-opent_Click", "ﾘｽﾄ表示に失敗しました。")
                    Exit Sub
                End If
                'テキストボックスロック・フォーカス処理
                If txtLock() Then
                    ' Focus goes to the sales box on tab 0 and to the purchase box on every other
                    ' tab.
                    If selTab.SelectedIndex = 0 Then
                        uribikoh.Focus()
                    Else
                        shibikoh.Focus()
                    End If
                Else
                    errProc("frmMT48-opent_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
                End If
            Else
                errProc("frmMT48-opent_Click", "初期化に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmMT48-opent_Click", ex.ToString)
        End Try
    End Sub


    '   ｉｎｆｏ修正選択
    Private Sub opsyu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opsyu.Click
        Try
            '   初期化処理
            If initClr() = False Then
                errProc("frmMT48-opsyu_Click", "初期化に失敗しました。")
                Exit Sub
            End If

            '   ﾘｽﾄ表示処理
            If listDisp() <> True Then
                errProc("frmMT48-opsyu_Click", "ﾘｽﾄ表示に失敗しました。")
            ElseIf txtLock() = False Then
                errProc("frmMT48-opsyu_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
            End If

        Catch ex As Exception
            errProc("frmMT48-opsyu_Click", ex.ToString)
        End Try
    End Sub

    '   ｉｎｆｏ削除選択
    Private Sub opdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opdel.Click
        Try
            '   初期化処理
            If initClr() = False Then
                errProc("frmMT48-opdel_Click", "初期化に失敗しました。")
                Exit Sub
            End If

            '   ﾘｽﾄ表示処理
            If listDisp() <> True Then
                errProc("frmMT48-opdel_Click", "ﾘｽﾄ表示に失敗しました。")
            ElseIf txtLock() = False Then
                errProc("frmMT48-opdel_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
            End If

        Catch ex As Exception
            errProc("frmMT48-opdel_Click", ex.ToString)
        End Try
    End Sub


    '   初期化処理
    Private Function initClr() As Boolean
        Try
            '   画面各部初期化
            Select Case selTab.SelectedIndex
                Case Is = 0
                    uribikoh.Text = Nothing
                Case Is = 1
                    nyubikoh.Text = Nothing
                Case Is = 2
                    shibikoh.Text = Nothing
                Case Is = 3
                    harbikoh.Text = Nothing
            End Select

            '   リスト再表示
            If listDisp() <> True Then
                initClr = False
            End If

            ' Returns True whenever no exception occurs; exceptions go on to the caller.
            Return True

        Catch ex As Exception
            Throw                   ' 呼び出し元にスロー

        End Try

    End Function


    '   リスト表示処理
    Private Function listDisp() As Boolean
        Try
            ' Cleared on every reload so a position from an earlier list cannot reach updSQL after
            ' the list is rebuilt.
            intIndex = -1                   ' 選択レコード番号クリア
            '   変数定義
            Dim blnRes As Boolean
            Dim SQL As String = Nothing
            Dim I As Integer = 0

            '   画面クリア
            If opent.Checked = True Then
                Select Case selTab.SelectedIndex
                    Case Is = 0
                        urilist.Items.Clear()
                        uribikoh.Focus()
                    Case Is = 1
                        nyulist.Items.Clear()
                        nyubikoh.Focus()
                    Case Is = 2
                        shilist.Items.Clear()
                        shibikoh.Focus()
                    Case Is = 3
                        harlist.Items.Clear()
                        harbikoh.Focus()
                End Select

            Else

                ' Other modes fill the current tab's list. Tab index n reads rows with code n+1,
                ' sorted by FS48020, and the query runs only while that tab's cache is empty, so a
                ' filled cache rebuilds the list from memory without a database read.
                Select Case selTab.SelectedIndex
                    Case Is = 0

                        '   リストボックス対象データ取得
                        If uriArray.Count = 0 Then
                            '   SQL文の作成
                            SQL = "select * from FS48 where FS48010 = " & "'" & "1" & "'"
                            SQL = SQL & " order by FS48020"

                            '   SQL実行
                            blnRes = fetchFS48(SQL, uriArray)
                        End If

                        '   リストへのデータ設定
                        If uriArray.Count = 0 Then
                            ' An empty cache, whether from no rows or from a fetch that added
                            ' nothing, leaves the list empty.
                            urilist.Items.Clear()
                        Else
                            With urilist
                                .Items.Clear()
                                For I = 0 To uriArray.Count - 1
                                    ' Each cached row contributes its FS48020R value, the text
                                    ' shown in the list and later handed to dataDisp as its key.
                                    .Items.Add(uriArray(I).FS48020R)        'データセット
                                Next I
                            End With
                        End If

                    ' Deposit tab, code '2', same steps with nyuArray and nyulist.
                    Case Is = 1
                        '   リストボックス対象データ取得
                        If nyuArray.Count = 0 Then
                            '   SQL文の作成
                            SQL = "select * from FS48 where FS48010 = " & "'" & "2" & "'"
                            SQL = SQL & " order by FS48020"

                            '   SQL実行
                            blnRes = fetchFS48(SQL, nyuArray)
                        End If

                        '   リストへのデータ設定
                        If nyuArray.Count = 0 Then
                            nyulist.Items.Clear()
                        Else
                            With nyulist
                                .Items.Clear()
                                For I = 0 To nyuArray.Count - 1
                                    .Items.Add(nyuArray(I).FS48020R)        'データセット
                                Next I
                            End With
                        End If

                    ' Purchase tab, code '3', same steps with shiArray and shilist.
                    Case Is = 2
                        '   リストボックス対象データ取得
                        If shiArray.Count = 0 Then
                            '   SQL文の作成
                            SQL = "select * from FS48 where FS48010 = " & "'" & "3" & "'"
                            SQL = SQL & " order by FS48020"

                            '   SQL実行
                            blnRes = fetchFS48(SQL, shiArray)
                        End If

                        '   リストへのデータ設定
                        If shiArray.Count = 0 Then
                            shilist.Items.Clear()
                        Else
                            With shilist
                                .Items.Clear()
                                For I = 0 To shiArray.Count - 1
                                    .Items.Add(shiArray(I).FS48020R)        'データセット
                                Next I
                            End With
                        End If

                    ' Payment tab, code '4', same steps with harArray and harlist.
                    Case Is = 3
                        '   リストボックス対象データ取得
                        If harArray.Count = 0 Then
                            '   SQL文の作成
                            SQL = "select * from FS48 where FS48010 = " & "'" & "4" & "'"
                            SQL = SQL & " order by FS48020"

                            '   SQL実行
                            blnRes = fetchFS48(SQL, harArray)
                        End If

                        '   リストへのデータ設定
                        If harArray.Count = 0 Then
                            harlist.Items.Clear()
                        Else
                            With harlist
                                .Items.Clear()
                                For I = 0 To harArray.Count - 1
                                    .Items.Add(harArray(I).FS48020R)        'データセット
                                Next I
                            End With
                        End If

                End Select
            End If
            ' Returns True when no exception occurs; exceptions are rethrown for the caller's
            ' handler.
            Return True
        Catch ex As Exception
            Throw                   ' 呼び出し元にスロー
        End Try
    End Function


    ' 入力内容のチェック
    Private Function dataCheck() As String
        ' Nothing means the input passed; callers compare the result with Nothing and otherwise
        ' show it as the message.
        Dim strErr As String = Nothing

        Try
            Select Case selTab.SelectedIndex
                Case Is = 0
                    '   備考必須入力チェック
                    If uribikoh.Text = Nothing Then
                        strErr = "備考が入力されていません"
                        ' Exit Select skips the length check once the text is known to be missing.
                        Exit Select
                    End If
                    '   名称のバイト数チェック
                    If ByteCnt(uribikoh.Text) > 40 Then
                        strErr = "備考は４０バイトまでで設定します"
                    End If
                Case Is = 1
                    '   備考必須入力チェック
                    If nyubikoh.Text = Nothing Then
                        strErr = "備考が入力されていません"
                        Exit Select
                    End If
                    '   名称のバイト数チェック
                    If ByteCnt(nyubikoh.Text) > 40 Then
                        strErr = "備考は４０バイトまでで設定します"
                    End If
                Case Is = 2
                    '   備考必須入力チェック
                    If shibikoh.Text = Nothing Then
                        strErr = "備考が入力されていません"
                        Exit Select
                    End If
                    '   名称のバイト数チェック
                    If ByteCnt(shibikoh.Text) > 40 Then
                        strErr = "備考は４０バイトまでで設定します"
                    End If
                Case Is = 3
                    '   備考必須入力チェック
                    If harbikoh.Text = Nothing Then
                        strErr = "備考が入力されていません"
                    ElseIf ByteCnt(harbikoh.Text) > 40 Then
                        strErr = "備考は４０バイトまでで設定します"
                    End If
            End Select

        Catch ex As Exception
            Throw
        End Try

        ' Returns the first failing message for the current tab, or Nothing for a tab index
        ' outside 0 to 3.
        Return strErr
    End Function

    '   指定された備考の詳細データをデータテーブルに読込み、各コントロールに表示する
    Private Function dataDisp(ByVal listData As String) As Boolean
        ' A fresh list per call, so rows from earlier lookups never mix with this one and the tab
        ' caches stay untouched.
        Dim addArray As New ArrayList()
        Dim SQL As String = Nothing
        Dim I As Integer = 0

        Try
            '   読込データ作成ＳＱＬ文
            SQL = "select * from FS48 where FS48010 = " & "'" & selTab.SelectedIndex + 1 & "'"
            ' Single quotes are doubled so the text stays one SQL literal: the text it's becomes
            ' 'it''s'.
            SQL = SQL & " and FS48020 = " & "'" & Replace(listData, "'", "''") & "'"

            ' On a failed fetch a message is shown and the method still returns True.
            If Not fetchFS48(SQL, addArray) Then
                errProc("frmMT48-DataDisp", "表示ﾃﾞｰﾀ取得に失敗しました。")
            Else
                Select Case selTab.SelectedIndex
                    '   画面へのデータ表示
                    Case Is = 0
                        ' Only the first matching row is shown.
                        uribikoh.Text = addArray(0).FS48020R
                    Case Is = 1
                        nyubikoh.Text = addArray(0).FS48020R
                    Case Is = 2
                        shibikoh.Text = addArray(0).FS48020R
                    Case Is = 3
                        harbikoh.Text = addArray(0).FS48020R
                End Select
            End If

            Return True

        Catch ex As Exception
            Throw                       ' 呼び出し元にスロー
        End Try

    End Function


    '   テキストボックスロック処理（処理識別による）
    Private Function txtLock() As Boolean
        Try
            Select Case selTab.SelectedIndex
                '   売上選択時
                Case Is = 0
                    ' Delete mode makes the box read-only and drops it from the tab order, so the
                    ' text to delete comes from the list; new and modify modes leave it editable
                    ' and reachable by Tab.
                    If opdel.Checked = True Then
                        With uribikoh
                            .ReadOnly = True
                            .TabStop = False
                        End With
                    Else
                        With uribikoh
                            .ReadOnly = False
                            .TabStop = True
                        End With
                    End If
                Case Is = 1
                    '   入金選択時
                    If opdel.Checked = True Then
                        With nyubikoh
                            .ReadOnly = True
                            .TabStop = False
                        End With
                    Else
                        With nyubikoh
                            .ReadOnly = False
                            .TabStop = True
                        End With
                    End If
                Case Is = 2
                    '   仕入選択時
                    If opdel.Checked = True Then
                        With shibikoh
                            .ReadOnly = True
                            .TabStop = False
                        End With
                    Else
                        With shibikoh
                            .ReadOnly = False
                            .TabStop = True
                        End With
                    End If
                Case Is = 3
                    '   支払選択時
                    If opdel.Checked = True Then
                        With harbikoh
                            .ReadOnly = True
                            .TabStop = False
                        End With
                    Else
                        With harbikoh
                            .ReadOnly = False
                            .TabStop = True
                        End With
                    End If

            End Select

            ' Returns True when no exception occurs; exceptions go to the caller.
            Return True

        Catch ex As Exception
            Throw

        End Try
    End Function


    '   登録SQL
    Private Function insSQL() As Boolean
        Try
            Dim SQLck As String = Nothing   '登録直前チェック
            Dim SQL As String = Nothing     'SQL文
            Dim blnRes As Boolean           'SQL実行結果

            '   ＳＱＬ作成
            Select Case selTab.SelectedIndex
                ' Each case builds two statements for its tab's code: a select that looks for the
                ' same text already stored, and the insert of the box text.
                Case Is = 0
                    ' 登録データ存在直前チェック
                    SQLck = "select * from FS48 where FS48010 = " & "'" & "1" & "'"
                    SQLck = SQLck & " and FS48020 = " & "'" & Replace(uribikoh.Text, "'", "''") & "'"
                    '保存ＳＱＬの組み立て
                    SQL = "insert into FS48(FS48010,FS48020) values("
                    SQL = SQL & "'" & "1" & "'" & ","
                    SQL = SQL & "'" & cvInpData(uribikoh.Text) & "')"
                Case Is = 1
                    ' 登録データ存在直前チェック
                    SQLck = "select * from FS48 where FS48010 = " & "'" & "2" & "'"
                    SQLck = SQLck & " and FS48020 = " & "'" & cvInpData(nyubikoh.Text) & "'"
                    '保存ＳＱＬの組み立て
                    SQL = "insert into FS48(FS48010,FS48020) values("
                    SQL = SQL & "'" & "2" & "'" & ","
                    SQL = SQL & "'" & cvInpData(nyubikoh.Text) & "')"
                Case Is = 2
                    ' 登録データ存在直前チェック
                    SQLck = "select * from FS48 where FS48010 = " & "'" & "3" & "'"
                    SQLck = SQLck & " and FS48020 = " & "'" & Replace(shibikoh.Text, "'", "''") & "'"
                    '保存ＳＱＬの組み立て
                    SQL = "insert into FS48(FS48010,FS48020) values("
                    SQL = SQL & "'" & "3" & "'" & ","
                    SQL = SQL & "'" & cvInpData(shibikoh.Text) & "')"
                Case Is = 3
                    ' 登録データ存在直前チェック
                    SQLck = "select * from FS48 where FS48010 = " & "'" & "4" & "'"
                    SQLck = SQLck & " and FS48020 = " & "'" & Replace(harbikoh.Text, "'", "''") & "'"
                    '保存ＳＱＬの組み立て
                    SQL = "insert into FS48(FS48010,FS48020) values("
                    SQL = SQL & "'" & "4" & "'" & ","
                    SQL = SQL & "'" & cvInpData(harbikoh.Text) & "')"
            End Select

            ' existCheck decides: False lets the insert run, otherwise the duplicate message
            ' appears and the box is cleared. toolstripUpd_Click runs the same check before
            ' calling this, so it is repeated here just before the write.
            If existCheck(SQLck) = False Then
                Select Case selTab.SelectedIndex
                    Case 0
                        ' The tab's cache list is passed along with the insert to exeSQL.
                        blnRes = exeSQL(SQL, "FS48", uriArray)
                    Case 1
                        blnRes = exeSQL(SQL, "FS48", nyuArray)
                    Case 2
                        blnRes = exeSQL(SQL, "FS48", shiArray)
                    Case 3
                        blnRes = exeSQL(SQL, "FS48", harArray)
                End Select

                '   データ追加SQL処理実行
                If blnRes = False Then
                    insSQL = False
                    Exit Function
                End If

                '   画面クリア
                If initClr() = False Then
                    errProc("frmMt48-insSQL", "初期化に失敗しました。")
                End If
            Else
                '   データ重複メッセージ表示
                MsgBox("備考データが重複しています。", MsgBoxStyle.Exclamation, "備考作成")
                Select Case selTab.SelectedIndex
                    '   画面へのデータ表示
                    Case Is = 0
                        uribikoh.Text = Nothing
                    Case Is = 1
                        nyubikoh.Text = Nothing
                    Case Is = 2
                        shibikoh.Text = Nothing
                    Case Is = 3
                        harbikoh.Text = Nothing
                End Select
            End If

            Return True

        Catch ex As Exception
            ' An exception here becomes a False return rather than being rethrown; the toolbar
            ' handler then reports the failed add.
            Return False

        End Try
    End Function


    '   処理概要：選択されたデータの更新処理を実行する
    Private Function updSQL() As Boolean
        ' Modify rewrites the whole category. Every row with the tab's code is deleted, then each
        ' list item is inserted again in list order, with the item at intIndex replaced by the box
        ' text. For example, list A, B, C with intIndex 1 and box text X stores A, X, C.
        Try
            Dim SQL As String = Nothing     'SQL文
            Dim I As Integer = 0            '　カウンタ
            Dim blnRes As Boolean = Nothing
            Dim msg As String = Nothing

            '   対象科目の全データを削除
            SQL = "delete from FS48 where FS48010 = " & "'" & selTab.SelectedIndex + 1 & "'"

            Select Case selTab.SelectedIndex
                Case 0
                    blnRes = exeSQL(SQL, "FS48", uriArray)
                Case 1
                    blnRes = exeSQL(SQL, "FS48", nyuArray)
                Case 2
                    blnRes = exeSQL(SQL, "FS48", shiArray)
                Case 3
                    blnRes = exeSQL(SQL, "FS48", harArray)
            End Select

            ' If the delete fails the error is shown and True is returned, so no rows are
            ' re-inserted and the caller adds no second message.
            If blnRes = False Then
                errProc("frmMT48-updSQL", "ﾃﾞｰﾀ削除に失敗しました。")
                Return True
            End If

            Select Case selTab.SelectedIndex
                Case 0
                    '   リストの全データを再登録
                    For I = 0 To urilist.Items.Count - 1
                        ' With intIndex at -1, meaning no item was chosen since the last reload,
                        ' no row matches and every item is written back unchanged.
                        If I = intIndex Then
                            msg = uribikoh.Text
                        Else
                            ' Other rows take the list's display text, which is the stored FS48020
                            ' text.
                            msg = urilist.Items(CInt(I)).ToString        'リストからデータ取得
                        End If

                        SQL = Nothing
                        '保存ＳＱＬの組み立て
                        SQL = SQL & "insert into FS48(FS48010,FS48020)"
                        SQL = SQL & " values("
                        SQL = SQL & "'1',"
                        ' The text passes through cvInpData before going into the literal, as in
                        ' insSQL.
                        SQL = SQL & "'" & cvInpData(msg) & "')"

                        blnRes = exeSQL(SQL, "FS48", uriArray)

                        '   データ追加SQL処理実行
                        If blnRes = False Then
                            errProc("frmMT48-updSQL", "ﾃﾞｰﾀ更新に失敗しました。")
                        End If
                    Next I
                Case 1
                    '   リストの全データを再登録
                    For I = 0 To nyulist.Items.Count - 1
                        ' Deposit tab: same rewrite with code '2'.
                        If I = intIndex Then
                            msg = nyubikoh.Text
                        Else
                            msg = nyulist.Items(CInt(I)).ToString        'リストからデータ取得
                        End If


                        SQL = Nothing
                        '保存ＳＱＬの組み立て
                        SQL = SQL & "insert into FS48(FS48010,FS48020)"
                        SQL = SQL & " values("
                        SQL = SQL & "'2',"
                        SQL = SQL & "'" & cvInpData(msg) & "')"

                        blnRes = exeSQL(SQL, "FS48", nyuArray)

                        '   データ追加SQL処理実行
                        If blnRes = False Then
                            errProc("frmMT48-updSQL", "ﾃﾞｰﾀ更新に失敗しました。")
                        End If
                    Next I

                Case 2
                    '   リストの全データを再登録
                    For I = 0 To shilist.Items.Count - 1
                        ' Purchase tab: same rewrite with code '3'.
                        If I = intIndex Then
                            msg = shibikoh.Text
                        Else
                            msg = shilist.Items(CInt(I)).ToString        'リストからデータ取得
                        End If

                        SQL = Nothing
                        '保存ＳＱＬの組み立て
                        SQL = SQL & "insert into FS48(FS48010,FS48020)"
                        SQL = SQL & " values("
                        SQL = SQL & "'3',"
                        SQL = SQL & "'" & cvInpData(msg) & "')"

                        blnRes = exeSQL(SQL, "FS48", shiArray)

                        '   データ追加SQL処理実行
                        If blnRes = False Then
                            errProc("frmMT48-updSQL", "ﾃﾞｰﾀ更新に失敗しました。")
                        End If
                    Next I


                Case 3
                    '   リストの全データを再登録
                    For I = 0 To harlist.Items.Count - 1
                        ' Payment tab: same rewrite with code '4'.
                        If I = intIndex Then
                            msg = harbikoh.Text
                        Else
                            msg = harlist.Items(CInt(I)).ToString        'リストからデータ取得
                        End If

                        SQL = Nothing
                        '保存ＳＱＬの組み立て
                        SQL = SQL & "insert into FS48(FS48010,FS48020)"
                        SQL = SQL & " values("
                        SQL = SQL & "'4',"
                        SQL = SQL & "'" & cvInpData(msg) & "')"

                        blnRes = exeSQL(SQL, "FS48", harArray)

                        '   データ追加SQL処理実行
                        If blnRes = False Then
                            errProc("frmMT48-updSQL", "ﾃﾞｰﾀ更新に失敗しました。")
                        End If
                    Next I

            End Select
            '   画面クリア
            If initClr() = False Then
                errProc("frmMT48-udpSQL", "初期化に失敗しました。")
            End If

            Return True

        Catch ex As Exception
            Throw               ' 呼び出し元にスロー
        End Try
    End Function


    ' 備考設定削除処理
    Private Function delSQL() As Boolean
        Try
            Dim SQL As String = Nothing     'SQL文
            Dim blnRes As Boolean           '実行結果

            '   ＳＱＬ作成
            Select Case selTab.SelectedIndex
                Case Is = 0
                    SQL = SQL & "delete from FS48 where FS48010 = " & "'" & "1" & "'"
                    SQL = SQL & " and FS48020 = " & "'" & Replace(uribikoh.Text, "'", "''") & "'"
                Case Is = 1
                    SQL = SQL & "delete from FS48 where FS48010 = " & "'" & "2" & "'"
                    SQL = SQL & " and FS48020 = " & "'" & Replace(nyubikoh.Text, "'", "''") & "'"
                Case Is = 2
                    SQL = SQL & "delete from FS48 where FS48010 = " & "'" & "3" & "'"
                    SQL = SQL & " and FS48020 = " & "'" & Replace(shibikoh.Text, "'", "''") & "'"
                Case Is = 3
                    SQL = SQL & "delete from FS48 where FS48010 = " & "'" & "4" & "'"
                    SQL = SQL & " and FS48020 = " & "'" & Replace(harbikoh.Text, "'", "''") & "'"
            End Select


            ' The tab's cache list goes to exeSQL along with the delete.
            Select Case selTab.SelectedIndex
                Case 0
                    blnRes = exeSQL(SQL, "FS48", uriArray)
                Case 1
                    blnRes = exeSQL(SQL, "FS48", nyuArray)
                Case 2
                    blnRes = exeSQL(SQL, "FS48", shiArray)
                Case 3
                    blnRes = exeSQL(SQL, "FS48", harArray)

            End Select

            'データ削除SQL処理実行
            If blnRes = False Then
                ' A failed delete returns False for the caller to report.
                Return False
            Else
                '   画面クリア
                If initClr() = False Then
                    errProc("frmMT48-delSQL", "初期化に失敗しました。")
                Else
                    '   リスト再表示
                    If listDisp() <> True Then
                        errProc("frmMT48-delSQL", "ﾃﾞｰﾀ再表示に失敗しました。")
                    End If
                End If
            End If

            ' Returns True on success; exceptions go to the caller.
            delSQL = True

        Catch ex As Exception
            Throw               ' 呼び出し元にスロー
        End Try
    End Function


    ' ツールバー｢更新｣クリック処理
    Private Sub toolstripUpd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim SQLck As String = Nothing
        Dim ans As String = Nothing

        Try
            ' The checked option decides the action, and dataCheck runs first in every mode.
            If opent.Checked = True Then
                ' dataCheck is called again to produce the message text, so the checks run twice
                ' on failure.
                If dataCheck() <> Nothing Then
                    MsgBox(dataCheck, MsgBoxStyle.Exclamation, "備考作成")
                    Exit Sub
                End If
                '   登録時重複チェック
                Select Case selTab.SelectedIndex
                    Case 0
                        SQLck = "select * from FS48 where FS48010 = " & "'" & "1" & "'"
                        SQLck = SQLck & " and FS48020 = " & "'" & Replace(uribikoh.Text, "'", "''") & "'"
                    Case 1
                        SQLck = "select * from FS48 where FS48010 = " & "'" & "2" & "'"
                        SQLck = SQLck & " and FS48020 = " & "'" & Replace(nyubikoh.Text, "'", "''") & "'"
                    Case 2
                        SQLck = "select * from FS48 where FS48010 = " & "'" & "3" & "'"
                        SQLck = SQLck & " and FS48020 = " & "'" & Replace(shibikoh.Text, "'", "''") & "'"
                    Case 3
                        SQLck = "select * from FS48 where FS48010 = " & "'" & "4" & "'"
                        SQLck = SQLck & " and FS48020 = " & "'" & Replace(harbikoh.Text, "'", "''") & "'"
                End Select

                ' existCheck returning False means no equal text is stored under this code yet.
                If existCheck(SQLck) = False Then
                    If insSQL() = False Then
                        errProc("frmMT48-toolstripUpd_Click", "ﾃﾞｰﾀ追加に失敗しました。")
                    End If
                Else
                    MsgBox("データが重複しています", MsgBoxStyle.Exclamation, "備考作成")
                End If
            ElseIf opsyu.Checked = True Then
                ' With no item chosen since the last reload, intIndex is -1 and the rewrite writes
                ' every row back as it was, even though the box text passed validation.
                If dataCheck() <> Nothing Then
                    MsgBox(dataCheck, MsgBoxStyle.Exclamation, "備考作成")
                Else
                    If updSQL() = False Then
                        errProc("frmMT48-toolstripUpd_Click", "ﾃﾞｰﾀ修正に失敗しました。")
                    End If
                End If
            ElseIf opdel.Checked = True Then

                ' The box is read-only here, so this check passes only after a list item has been
                ' shown in it.
                If dataCheck() <> Nothing Then
                    MsgBox(dataCheck, MsgBoxStyle.Information, "備考作成")
                    Exit Sub
                Else
                    ' The delete runs only when the user answers Yes.
                    ans = MsgBox("備考削除を実行します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "備考作成")
                    If ans = vbYes Then
                        If delSQL() = False Then
                            errProc("frmMT48-toolstripUpd_Click", "ﾃﾞｰﾀ削除に失敗しました。")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            errProc("frmMT48-toolstripUpd_Click", ex.ToString)
        End Try
    End Sub


    '   終了処理
    Private Sub toolstripEnd_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Disposing the form closes it and releases its controls.
        Try
            '   解放
            Me.Dispose()
        Catch ex As Exception
            errProc("frmMT48-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub


    '   テキストボックスフォーカス取得時に全選択
    Private Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        Dim tBox As TextBox

        ' TryCast yields Nothing for senders other than TextBox; Load attaches this handler only
        ' to TextBoxes.
        tBox = TryCast(sender, TextBox)

        Try
            ' Starting the selection at 0 and spanning the text length highlights the whole
            ' contents, so typing replaces it.
            With tBox
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
            End With
        Catch ex As Exception
            errProc("frmMT48-TextBox_GotFocus", ex.ToString)
        End Try
    End Sub


    ' ツールバーメニュー作成処理
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        Try
            ' ツールバーボタンをツールバーに追加
            With toolStripItemUpd
                .Text = "更新(&U)"
                .Image = New Bitmap(GetAppPath() & "/icons/action_refresh_blue.gif")
            End With
            toolStripName.Items.Add(toolStripItemUpd)
            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            ' イベントの追加
            AddHandler toolStripItemUpd.Click, AddressOf toolstripUpd_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click

        Catch ex As Exception

            errProc("frmMT48-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

End Class
