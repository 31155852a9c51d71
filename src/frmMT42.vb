Option Explicit On

''' <summary>
''' 締日設定(FS42)。登録・削除を選んで更新します。締日は取引先設定・請求書の締日一覧に表示されます。
''' </summary>
Public Class frmMT42

    'ArrayList定義
    Dim shimeArray As New ArrayList

    'ToolStripItems
    Private toolStripItemUpd As New ToolStripButton
    Private toolStripItemEnd As New ToolStripButton

    Private Sub frmMT42_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            ' ToolStripプロパティのアイテム読込み
            toolStripMenuSet(ToolStrip)

            'テキストボックス初期化
            AddHandler shimeday.GotFocus, AddressOf TextBox_GotFocus
            shimeday.ContextMenuStrip = New ContextMenuStrip
            '処理選択初期化
            opent.Checked = True
            ' listDisp returns True or throws, so a database or display error lands in the Catch
            ' below rather than in this branch.
            If Not listDisp() Then
                errProc("frmMT42_Load", "ﾘｽﾄ表示に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmMT42_Load", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves both radio buttons. Switching mode clears the input, then txtLock makes
    ''' the box editable for entry or read-only for delete, according to which button is now
    ''' checked.
    ''' </summary>
    Private Sub opent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opent.Click, opdel.Click
        Try
            '初期化処理
            If Not initClr() Then
                errProc("frmMT42-opent_Click", "初期化に失敗しました。")
                Exit Sub
            End If
            If Not txtLock() Then
                errProc("frmMT42-opent_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmMT42-opent_Click", ex.ToString)
        End Try
    End Sub
    Private Sub kenlist_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles kenlist.SelectedIndexChanged
        Try
            '削除時のみ選択した締日を表示
            If kenlist.SelectedIndices.Count > 0 And opdel.Checked Then
                shimeday.Text = kenlist.Text
            End If
        Catch ex As Exception
            errProc("frmMT42-kenlist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   名称：initClr()
    '   機能：テキストボックス内容を消去して返します
    '   戻値：成功=true
    '------------------------------------------------------------------------------------------------------------
    Private Function initClr() As Boolean
        Try
            shimeday.Text = Nothing
            shimeday.Focus()
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------
    '   名称：listDisp()
    '   機能：締日一覧をリストに表示します(31は末と表示)
    '   戻値：成功=true
    '------------------------------------------------------------------------------------------------------------
    Private Function listDisp() As Boolean
        Dim cnt As Integer = 0
        Try
            ' The query runs only while the cache is empty. Later calls rebuild the list from
            ' shimeArray as it stands, so after an update the list shows the change only through
            ' what exeSQL does with the array passed to it.
            If shimeArray.Count = 0 Then
                fetchFS42("select * from FS42 order by FS42010", shimeArray)
            End If
            With kenlist
                .Items.Clear()
                For cnt = 0 To shimeArray.Count - 1
                    ' Each item is a late-bound read of FS42010R from an Object entry. Because
                    ' shimeChar shows 31 as 末, a 末 row copied into the box in delete mode maps
                    ' back to 31 through shimeCode.
                    .Items.Add(shimeChar(shimeArray(cnt).FS42010R))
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
            shimeday.ReadOnly = opdel.Checked
            shimeday.TabStop = Not opdel.Checked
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
        Dim errMsg As String = Nothing
        Try
            ' 入力ﾁｪｯｸ
            If Trim(shimeday.Text) = Nothing Then
                errMsg = "締日が入力されていません"
            ElseIf shimeday.Text <> "末" And Not (IsNumeric(shimeday.Text) AndAlso CInt(Val(shimeday.Text)) = Val(shimeday.Text) _
                                                   AndAlso Val(shimeday.Text) >= 1 AndAlso Val(shimeday.Text) <= 28) Then
                errMsg = "締日は1～28又は末を入力してください"
            End If
            Return errMsg
        Catch ex As Exception
            Throw
        End Try
    End Function

    '締日コード(末は31)
    Private Function shimeCode() As String
        ' Numeric input is normalised through Val and CInt, so 05 and 5 both become 5. This keeps
        ' the duplicate check and the delete matching the stored code. Val of non-numeric text
        ' gives 0, so this relies on dataCheck having passed.
        If shimeday.Text = "末" Then
            Return shimeInt(shimeday.Text)
        Else
            Return CStr(CInt(Val(shimeday.Text)))
        End If
    End Function

    Private Sub toolstripUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sql As String = Nothing                '検索文字列
        Dim chk As String = Nothing                'MsgBox戻り値
        '締日作成
        Try
            ' dataCheck has no side effects, so calling it again on the next line to get the
            ' message returns the same text.
            If dataCheck() <> Nothing Then
                MsgBox(dataCheck, MsgBoxStyle.Exclamation, "締日作成")
                Exit Sub
            End If
            If opent.Checked Then
                ' 存在チェック
                If existCheck("select * from FS42 where FS42010 = '" & shimeCode() & "'") Then
                    MsgBox("締日が重複しています", MsgBoxStyle.Exclamation, "締日作成")
                    Exit Sub
                End If
                sql = "insert into FS42(FS42010) values('" & shimeCode() & "')"
            ElseIf opdel.Checked Then
                '取引先登録チェック
                If existCheck("select * from FT10 where FT10140 = '" & shimeCode() & "'") Or _
                   existCheck("select * from FS10 where FS10140 = '" & shimeCode() & "'") Then
                    MsgBox("取引先ﾃﾞｰﾀに登録済みの為、削除不可です", MsgBoxStyle.Exclamation, "締日作成")
                    Exit Sub
                End If
                '削除実行YESNO Dialog
                chk = CStr(MsgBox("締日削除を実行します", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, _
                                 "締日作成"))
                If chk <> vbYes Then Exit Sub
                sql = "delete from FS42 where FS42010 = '" & shimeCode() & "'"
            End If
            ' The steps are chained: the box is cleared and the list rebuilt only after exeSQL
            ' succeeds. On failure the entered value stays for another try.
            If Not exeSQL(sql, "FS42", shimeArray) Then
                errProc("frmMT42-toolstripUpd_Click", "ﾃﾞｰﾀ更新に失敗しました。")
            ElseIf Not initClr() Then
                errProc("frmMT42-toolstripUpd_Click", "初期化に失敗しました。")
            ElseIf Not listDisp() Then
                errProc("frmMT42-toolstripUpd_Click", "ﾃﾞｰﾀ再表示に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmMT42-toolstripUpd_Click", ex.ToString)
        End Try
    End Sub
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '締日作成終了
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmMT42-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ' テキストボックスにフォーカスが移動した時入力コードを選択状態にする
    Private Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        ' TryCast gives Nothing for a sender that is not a TextBox; the With block then throws and
        ' the Catch reports it. Only shimeday is wired to this handler.
        Dim txtbox As TextBox = TryCast(sender, System.Windows.Forms.TextBox)
        Try
            With txtbox
                .SelectionStart = 0
                .SelectionLength = Strings.Len(.Text)
            End With
        Catch ex As Exception
            errProc("frmMT42-TextBox_GotFocus", ex.ToString)
        End Try
    End Sub

    'ツールストリップ設定用メソッド
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        Try
            With toolStripItemUpd
                .Text = "更新(&U)"
                ' The icons are read from files under GetAppPath's folder. If either cannot be
                ' loaded, New Bitmap throws, the Catch reports it, and the remaining steps are
                ' skipped, including attaching the Click handlers.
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
            errProc("frmMT42-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

End Class
