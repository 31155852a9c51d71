' Maintains the FS40 classification master, code FS40010 and name FS40020, in three modes chosen
' by the opent, opsyu and opdel option buttons. Each mode click clears the inputs, redraws kenlist
' through listDisp, and sets whether the code box can be edited through txtLock. In entry mode the
' list stays empty; in the other modes picking a row loads that record through dataDisp. The
' Update toolbar button validates with dataCheck and then runs insSQL, updSQL or delSQL for the
' checked mode, and a delete is refused while FS30 or FZ60 rows refer to the code. bunArray is
' shared state: listDisp fills it from the database only while it is empty, and every write method
' hands it to exeSQL.
Option Explicit On

Public Class frmMT40

    'ArrayList定義
    Dim bunArray As New ArrayList

    'ToolStripItems
    Private toolStripItemUpd As New ToolStripButton
    Private toolStripDropDownPrint As New ToolStripDropDownButton
    Private toolStripItemPrint As New ToolStripMenuItem
    Private toolStripItemPrintPreView As New ToolStripMenuItem
    Private toolStripItemEnd As New ToolStripButton

    ''' <summary>
    ''' Loading adds the toolbar buttons, hooks select-all-on-focus to the text boxes, then starts
    ''' in entry mode.
    ''' </summary>
    Private Sub frmMT40_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim obj As Object
        Try
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            ' ToolStripプロパティのアイテム読込み
            toolStripMenuSet(ToolStrip)

            'テキストボックス初期化
            For Each obj In Me.Controls
                If TypeOf obj Is TextBox Then
                    AddHandler CType(obj, TextBox).GotFocus, AddressOf TextBox_GotFocus
                    ' An empty ContextMenuStrip takes the place of the built-in right-click edit
                    ' menu, so right-clicking the box shows nothing.
                    CType(obj, TextBox).ContextMenuStrip = New ContextMenuStrip
                End If
            Next
            '処理選択初期化
            opent.Checked = True
        Catch ex As Exception
            errProc("frmMT40_Load", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Entry mode: after clearing and redrawing, which empties the list in this mode, the code box
    ''' is unlocked and focused so a new code can be typed; a failing step is reported and stops the
    ''' sequence.
    ''' </summary>
    Private Sub opent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opent.Click
        Try
            If initClr() Then
                ' データ表示
                If Not listDisp() Then
                    errProc("frmMT40-opent_Click", "ﾘｽﾄ表示に失敗しました。")
                    Exit Sub
                End If
                If txtLock() Then
                    buncode.Focus()
                Else
                    errProc("frmMT40-opent_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
                End If
            Else
                errProc("frmMT40-opnet_Click", "初期化に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmMT40-opent_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Modify mode: clears the inputs, lists all classifications for selection, then locks the code
    ''' box so that only the name can change.
    ''' </summary>
    Private Sub opsyu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opsyu.Click
        Try
            '初期化処理
            If Not initClr() Then
                errProc("frmMT40-opsyu_Click", "初期化に失敗しました。")
                Exit Sub
            End If

            If Not listDisp() Then
                errProc("frmMT40-opsyu_Click", "ﾘｽﾄ表示に失敗しました。")
            ElseIf Not txtLock() Then
                errProc("frmMT40-opsyu_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
            End If

        Catch ex As Exception
            errProc("frmMT40-opsyu_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Delete mode takes the same steps as modify; the locked code box keeps the selected key fixed
    ''' until the delete runs.
    ''' </summary>
    Private Sub opdel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opdel.Click
        Try
            '初期化処理
            If Not initClr() Then
                errProc("frmMT40-opdel_Click", "初期化に失敗しました。")
                Exit Sub
            End If

            If Not listDisp() Then
                errProc("frmMT40-opdel_Click", "ﾘｽﾄ表示に失敗しました。")
            ElseIf Not txtLock() Then
                errProc("frmMT40-opdel_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
            End If

        Catch ex As Exception
            errProc("frmMT40-opdel_Click", ex.ToString)
        End Try
    End Sub
    Private Sub kenlist_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles kenlist.SelectedIndexChanged
        Try
            ' The count check skips the lookup whenever the event arrives with nothing selected.
            If kenlist.SelectedIndices.Count > 0 Then
                ' kenlist.Text is the display text of the selected row, for example "7   Foods",
                ' which dataDisp parses back into a code.
                If Not dataDisp(kenlist.Text) Then
                    errProc("frmMT40-kenlist_SelectedIndexChanged", "選択ﾃﾞｰﾀ表示に失敗しました。")
                End If
            End If
        Catch ex As Exception
            errProc("frmMT40-kenlist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   名称：initClr()
    '   機能：すべてのテキストボックス内容を消去して返します
    '   引数：
    '   戻値：成功=true
    '------------------------------------------------------------------------------------------------------------
    Private Function initClr() As Boolean
        ' Clearing both boxes and returning focus to the code box gives each mode switch and each
        ' successful write a blank starting point.
        Try
            buncode.Text = Nothing
            bunname.Text = Nothing

            buncode.Focus()
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------
    '   名称：listDisp()
    '   機能：分類一覧をリストに表示します
    '   引数：
    '   戻値：成功=true
    '------------------------------------------------------------------------------------------------------------
    Private Function listDisp() As Boolean
        Dim chk As Boolean
        Dim sql As String = Nothing                '検索文字列
        Dim cnt As Integer = 0

        Try
            ' The database is queried only while bunArray is empty; later calls reuse the cached
            ' rows in the code order of that load.
            If bunArray.Count = 0 Then
                sql = "select * from FS40 order by FS40010"
                chk = fetchFS40(sql, bunArray)
            End If

            ' In entry mode the list is always emptied, because there is no existing record to
            ' choose.
            If opent.Checked Then
                kenlist.Items.Clear()
            Else
                If bunArray.Count = 0 Then
                    kenlist.Items.Clear()
                Else
                    With kenlist
                        .Items.Clear()
                        For cnt = 0 To bunArray.Count - 1
                            ' Each row is the code padded to three characters, a space, then the
                            ' name; code "7" and name "Foods" give "7   Foods". dataDisp relies on
                            ' the first three characters holding the code.
                            .Items.Add(String.Format(bunArray(cnt).FS40010R.PadRight(3)) & " " & bunArray(cnt).FS40020R)
                        Next
                    End With
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------
    '   名称：dataDisp()
    '   機能：指定条件に該当するデータ表示
    '   引数：listData：リスト選択データ
    '   戻値：成功=true
    '------------------------------------------------------------------------------------------------------------
    Private Function dataDisp(ByVal listData As String) As Boolean
        ' Looks up one FS40 row by the code at the start of the selected list text.
        Dim aryTmp As New ArrayList
        Dim sql As String = Nothing                '検索文字列
        Dim cnt As Integer = 0

        Try
            ' Left and Trim undo the padding added by listDisp, so "7   Foods" becomes "7  " and
            ' then "7"; doubling the quotes keeps the value inside the SQL string literal.
            sql = "select * from FS40 where FS40010 = '" & Replace(Trim(Strings.Left(listData, 3)), "'", "''") & "'"
            If Not fetchFS40(sql, aryTmp) Then
                errProc("frmMT40-DataDisp", "表示ﾃﾞｰﾀ取得に失敗しました。")
            Else
                ' Only the first fetched row is shown.
                buncode.Text = aryTmp(0).FS40010R
                bunname.Text = aryTmp(0).FS40020R
            End If
            ' True is returned even when the fetch failed, because that failure is already
            ' reported through errProc, so the caller's own message is not shown.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Locks the code box in modify and delete modes, where it identifies the record being changed,
    ''' and takes it out of the tab order; entry mode leaves it editable.
    ''' </summary>
    Private Function txtLock() As Boolean
        Try
            If opsyu.Checked Or opdel.Checked Then
                With buncode
                    .ReadOnly = True
                    .TabStop = False
                End With
            Else
                With buncode
                    .ReadOnly = False
                    .TabStop = True
                End With
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------
    '   名称：dataCheck()
    '   機能：ﾃﾞｰﾀﾁｪｯｸ
    '------------------------------------------------------------------------------------------------------------
    Private Function dataCheck() As String
        ' Returns the first validation message that applies, or Nothing when the input passes.
        Dim sql As String = Nothing
        Dim errMsg As String = Nothing
        Try
            ' 入力ﾁｪｯｸ
            If buncode.Text = Nothing Then
                errMsg = "分類ｺｰﾄﾞが入力されていません"
            ElseIf bunname.Text = Nothing Then
                errMsg = "分類名が入力されていません"
            ElseIf opdel.Checked Then
                ' For deletes, any FS30 row whose FS30020 equals the code blocks the delete.
                sql = "select * from FS30 where FS30020 = '" & Replace(buncode.Text, "'", "''") & "'"
                If existCheck(sql) Then
                    errMsg = "商品に登録済の為削除不可です"
                End If
            End If
            Return errMsg
        Catch ex As Exception
            Throw
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------
    '   名称：insSQL()
    '   機能：対象データをﾃｰﾌﾞﾙへ追加する
    '------------------------------------------------------------------------------------------------------------
    Private Function insSQL() As Boolean
        ' Builds an insert of the trimmed code and the untrimmed name, both with quotes doubled.
        Dim sql As String = Nothing                '検索文字列

        Try
            Dim ans As Boolean = True
            '追加文字列生成
            sql = sql & "insert into FS40(FS40010,FS40020) values("
            sql = sql & "'" & Replace(Trim(Trim(buncode.Text)), "'", "''") & "',"
            sql = sql & "'" & Replace(bunname.Text, "'", "''") & "')"

            ' The form does not redraw the list after an insert, and in entry mode the list stays
            ' empty anyway.
            If Not exeSQL(sql, "FS40", bunArray) Then
                Return False
            Else
                If Not initClr() Then
                    errProc("frmMT40-insSQL", "初期化に失敗しました。")
                End If
            End If
            Return True
        Catch ex As Exception
            ' Here an exception becomes False instead of being rethrown, so the caller shows its
            ' generic add-failure message rather than the exception text.
            Return False
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------
    '   名称：updSQL()
    '   機能：対象データをﾃｰﾌﾞﾙから更新する
    '------------------------------------------------------------------------------------------------------------
    Private Function updSQL() As Boolean
        ' Changes only the name of the row whose code matches the locked code box.
        Dim sql As String = Nothing                '検索文字列

        Try
            '更新文字列作成
            sql = sql & "update FS40 set FS40020 = '"
            ' The name is trimmed here, while insSQL stores it untrimmed.
            sql = sql & Replace(Trim(bunname.Text), "'", "''") & "'"
            sql = sql & " where FS40010 = '" & Replace(buncode.Text, "'", "''") & "'"

            If Not exeSQL(sql, "FS40", bunArray) Then
                Return False
            Else
                ' After a successful write the inputs are cleared and the list redrawn; listDisp
                ' rereads the database only when bunArray is empty, so the redraw shows whatever
                ' bunArray holds after exeSQL.
                If Not initClr() Then
                    errProc("frmMT40-udpSQL", "初期化に失敗しました。")
                ElseIf Not listDisp() Then
                    errProc("frmMT40-updSQL", "ﾃﾞｰﾀ再表示に失敗しました。")
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------
    '   名称：delSQL()
    '   機能：対象データをﾃｰﾌﾞﾙから削除する
    '------------------------------------------------------------------------------------------------------------
    Private Function delSQL() As Boolean
        ' Removes the row whose code is in the locked code box; the caller has already checked the
        ' references and asked for confirmation.
        Dim sql As String = Nothing                '検索文字列

        Try
            '削除文字列作成
            sql = sql & "delete from FS40 where FS40010 = '" & Replace(buncode.Text, "'", "''") & "'"
            If Not exeSQL(sql, "FS40", bunArray) Then
                Return False
            Else
                If Not initClr() Then
                    errProc("frmMT40-delSQL", "初期化に失敗しました。")
                ElseIf Not listDisp() Then
                    errProc("frmMT40-delSQL", "ﾃﾞｰﾀ再表示に失敗しました。")
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Attached to the Update button in toolStripMenuSet; the checked mode decides whether it adds,
    ''' modifies or deletes.
    ''' </summary>
    Private Sub toolstripUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sql As String = Nothing                '検索文字列
        Dim chk As String = Nothing                'MsgBox戻り値
        '分類作成
        Try
            If opent.Checked Then
                ' This repeats the first test in dataCheck but shows its message with the
                ' exclamation icon.
                If buncode.Text = Nothing Then
                    MsgBox("分類コードが入力されていません", MsgBoxStyle.Exclamation, "分類作成")
                    Exit Sub
                End If
                ' When validation fails, dataCheck runs twice: once for the test and once more to
                ' get the message text.
                If dataCheck() <> Nothing Then
                    MsgBox(dataCheck, MsgBoxStyle.Information, "分類作成")
                    Exit Sub
                End If
                ' 存在チェック
                sql = "select * from FS40 where FS40010 = '" & Replace(Trim(buncode.Text), "'", "''") & "'"
                ' The duplicate check uses the trimmed code, as insSQL stores it, so " 7" and "7"
                ' count as the same code.
                If Not existCheck(sql) Then
                    If Not insSQL() Then
                        errProc("frmMT40-toolstripUpd_Click", "ﾃﾞｰﾀ追加に失敗しました。")
                    End If
                Else
                    MsgBox("コードが重複しています", MsgBoxStyle.Exclamation, "分類作成")
                End If
                Exit Sub
            ElseIf opsyu.Checked Then
                If dataCheck() <> Nothing Then
                    MsgBox(dataCheck, MsgBoxStyle.Exclamation, "分類作成")
                    Exit Sub
                End If
                If Not updSQL() Then
                    errProc("frmMT40-toolstripUpd_Click", "ﾃﾞｰﾀ修正に失敗しました。")
                End If
            ElseIf opdel.Checked Then
                If dataCheck() <> Nothing Then
                    MsgBox(dataCheck, MsgBoxStyle.Information, "分類作成")
                    Exit Sub
                End If
                '商品登録チェック
                sql = "select * from FS30 where FS30020 = '" & Replace(buncode.Text, "'", "''") & "'"
                ' The FS30 reference is checked again here with its own message before the
                ' inventory check.
                If existCheck(sql) Then
                    MsgBox("商品ﾃﾞｰﾀに登録済みの為、削除不可です", MsgBoxStyle.Exclamation, "分類作成")
                    Exit Sub
                End If
                sql = Nothing
                '棚卸データ存在チェック
                sql = "select * from FZ60 where FZ60030 = '" & Replace(buncode.Text, "'", "''") & "'"
                ' Only when no FZ60 row refers to the code through FZ60030 is the user asked to
                ' confirm, with Yes as the default button.
                If Not existCheck(sql) Then
                    '削除実行YESNO Dialog
                    chk = CStr(MsgBox("分類削除を実行します", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, _
                                     "分類作成"))
                    ' Any answer other than Yes leaves the record untouched.
                    If chk = vbYes Then
                        If Not delSQL() Then
                            errProc("frmMT40-toolstripUpd_Click", "ﾃﾞｰﾀ削除に失敗しました。")
                        End If
                    End If
                Else
                    MsgBox("棚卸ﾃﾞｰﾀに登録済みの為、削除不可です", MsgBoxStyle.Exclamation, "分類作成")
                End If
            End If
        Catch ex As Exception
            errProc("frmMT40-toolstripUpd_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Disposing the form closes it.
    ''' </summary>
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '分類作成終了
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmMT40-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ' テキストボックスにフォーカスが移動した時入力コードを選択状態にする
    Private Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        ' The same handler serves every TextBox hooked up in Load.
        Dim txtbox As TextBox = TryCast(sender, System.Windows.Forms.TextBox)
        Try
            With txtbox
                .SelectionStart = 0
                ' Selecting the whole text on focus lets typed input replace the existing value.
                .SelectionLength = Strings.Len(.Text)
            End With
        Catch ex As Exception
            errProc("frmMT40-TextBox_GotFocus", ex.ToString)
        End Try
    End Sub

    'ツールストリップ設定用メソッド
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        ' Only the Update and Close buttons are added; their Click handlers are attached here
        ' because these items are created in code.
        Try
            With toolStripItemUpd
                .Text = "更新(&U)"
                ' Icons load from the icons folder under the path GetAppPath returns; if a file
                ' cannot be loaded, the exception skips every later step, so no button after it is
                ' added or wired.
                .Image = New Bitmap(GetAppPath() & "/icons/action_refresh_blue.gif")
            End With
            toolStripName.Items.Add(toolStripItemUpd)

            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            AddHandler toolStripItemUpd.Click, AddressOf toolstripUpd_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click

        Catch ex As Exception
            errProc("frmMT40-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

End Class
