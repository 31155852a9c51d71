Option Explicit On

''' <summary>
''' 棚番設定(FS49)。登録・削除を選んで更新します。棚番は商品設定の棚番一覧に表示されます。
''' </summary>
Public Class frmMT49

    'ArrayList定義
    Dim tanaArray As New ArrayList

    'ToolStripItems
    Private toolStripItemUpd As New ToolStripButton
    Private toolStripItemEnd As New ToolStripButton

    Private Sub frmMT49_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            ' ToolStripプロパティのアイテム読込み
            toolStripMenuSet(ToolStrip)

            'テキストボックス初期化
            AddHandler tanacode.GotFocus, AddressOf TextBox_GotFocus
            ' An empty ContextMenuStrip replaces the text box's built-in edit menu, so
            ' right-clicking shows nothing.
            tanacode.ContextMenuStrip = New ContextMenuStrip
            '処理選択初期化
            opent.Checked = True
            ' listDisp returns True or throws, so any load error is reported by the Catch below.
            If Not listDisp() Then
                errProc("frmMT49_Load", "ﾘｽﾄ表示に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmMT49_Load", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Both radio buttons share this handler. A mode change clears the box, then sets it editable
    ''' for entry or read-only for delete.
    ''' </summary>
    Private Sub opent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opent.Click, opdel.Click
        Try
            '初期化処理
            If Not initClr() Then
                errProc("frmMT49-opent_Click", "初期化に失敗しました。")
                Exit Sub
            End If
            If Not txtLock() Then
                errProc("frmMT49-opent_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmMT49-opent_Click", ex.ToString)
        End Try
    End Sub
    Private Sub kenlist_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles kenlist.SelectedIndexChanged
        Try
            '削除時のみ選択した棚番を表示
            If kenlist.SelectedIndices.Count > 0 And opdel.Checked Then
                tanacode.Text = kenlist.Text
            End If
        Catch ex As Exception
            errProc("frmMT49-kenlist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   名称：initClr()
    '   機能：テキストボックス内容を消去して返します
    '   戻値：成功=true
    '------------------------------------------------------------------------------------------------------------
    Private Function initClr() As Boolean
        Try
            tanacode.Text = Nothing
            tanacode.Focus()
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------
    '   名称：listDisp()
    '   機能：棚番一覧をリストに表示します
    '   戻値：成功=true
    '------------------------------------------------------------------------------------------------------------
    Private Function listDisp() As Boolean
        Dim cnt As Integer = 0
        Try
            ' FS49 is read only while the cache is empty. After an update the list reflects the
            ' change only through what exeSQL does with tanaArray.
            If tanaArray.Count = 0 Then
                fetchTana("select * from FS49 order by FS49010", tanaArray)
            End If
            With kenlist
                .Items.Clear()
                For cnt = 0 To tanaArray.Count - 1
                    ' Codes are listed exactly as stored, so a row copied into the box in delete
                    ' mode goes through the same tanaSQL conversion used at entry.
                    .Items.Add(tanaArray(cnt).FS49010R)
                Next
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function txtLock() As Boolean
        Try
            '削除時は一覧から選択させる
            tanacode.ReadOnly = opdel.Checked
            tanacode.TabStop = Not opdel.Checked
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '棚番(SQL用)
    Private Function tanaSQL() As String
        ' Trimmed input goes through cvInpData, then each single quote is doubled so it stays
        ' inside the SQL string literal. For example, A'1 becomes A''1 if cvInpData leaves it
        ' unchanged. Every query in the update uses this same value, so the check, insert and
        ' delete agree.
        Return Replace(cvInpData(Trim(tanacode.Text)), "'", "''")
    End Function

    Private Sub toolstripUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sql As String = Nothing                '検索文字列
        Dim chk As String = Nothing                'MsgBox戻り値
        '棚番作成
        Try
            ' 入力ﾁｪｯｸ
            If Trim(tanacode.Text) = Nothing Then
                MsgBox("棚番が入力されていません", MsgBoxStyle.Exclamation, "棚番作成")
                Exit Sub
            End If
            If opent.Checked Then
                ' 存在チェック
                If existCheck("select * from FS49 where FS49010 = '" & tanaSQL() & "'") Then
                    MsgBox("棚番が重複しています", MsgBoxStyle.Exclamation, "棚番作成")
                    Exit Sub
                End If
                sql = "insert into FS49(FS49010) values('" & tanaSQL() & "')"
            ElseIf opdel.Checked Then
                '商品登録チェック
                If existCheck("select * from FS30 where FS30110 = '" & tanaSQL() & "'") Then
                    MsgBox("商品ﾃﾞｰﾀに登録済みの為、削除不可です", MsgBoxStyle.Exclamation, "棚番作成")
                    Exit Sub
                End If
                '棚卸データ存在チェック
                If existCheck("select * from FZ60 where FZ60040 = '" & tanaSQL() & "'") Then
                    MsgBox("棚卸ﾃﾞｰﾀに登録済みの為、削除不可です", MsgBoxStyle.Exclamation, "棚番作成")
                    Exit Sub
                End If
                '削除実行YESNO Dialog
                chk = CStr(MsgBox("棚番削除を実行します", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, _
                                 "棚番作成"))
                If chk <> vbYes Then Exit Sub
                sql = "delete from FS49 where FS49010 = '" & tanaSQL() & "'"
            End If
            ' The box is cleared and the list rebuilt only after exeSQL succeeds. On failure the
            ' typed code stays for another attempt.
            If Not exeSQL(sql, "FS49", tanaArray) Then
                errProc("frmMT49-toolstripUpd_Click", "ﾃﾞｰﾀ更新に失敗しました。")
            ElseIf Not initClr() Then
                errProc("frmMT49-toolstripUpd_Click", "初期化に失敗しました。")
            ElseIf Not listDisp() Then
                errProc("frmMT49-toolstripUpd_Click", "ﾃﾞｰﾀ再表示に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmMT49-toolstripUpd_Click", ex.ToString)
        End Try
    End Sub
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '棚番作成終了
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmMT49-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ' テキストボックスにフォーカスが移動した時入力コードを選択状態にする
    Private Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        ' TryCast gives Nothing for a sender that is not a TextBox, and the With block then throws
        ' into the Catch. Only tanacode is wired to this handler.
        Dim txtbox As TextBox = TryCast(sender, System.Windows.Forms.TextBox)
        Try
            With txtbox
                .SelectionStart = 0
                ' Selecting the whole text lets typing replace it. Strings.Len returns 0 when the
                ' text is Nothing.
                .SelectionLength = Strings.Len(.Text)
            End With
        Catch ex As Exception
            errProc("frmMT49-TextBox_GotFocus", ex.ToString)
        End Try
    End Sub

    'ツールストリップ設定用メソッド
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        Try
            With toolStripItemUpd
                .Text = "更新(&U)"
                ' If an icon file cannot be loaded, New Bitmap throws and the remaining steps are
                ' skipped, including wiring both Click handlers.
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
            errProc("frmMT49-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

End Class
