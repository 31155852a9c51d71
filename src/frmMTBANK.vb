Option Explicit On

''' <summary>
''' 銀行設定(BANK)。登録・修正・削除を選んで更新します。銀行は伝票入力の銀行選択に表示されます。
''' </summary>
Public Class frmMTBANK

    'ArrayList定義
    Dim bankArray As New ArrayList

    'ToolStripItems
    Private toolStripItemUpd As New ToolStripButton
    ''' <summary>
    ''' Both buttons are created here without Handles clauses. They get text, icons and Click
    ''' handlers only in toolStripMenuSet, which Load calls.
    ''' </summary>
    Private toolStripItemEnd As New ToolStripButton

    Private Sub frmMTBANK_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim obj As Object
        Try
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            ' ToolStripプロパティのアイテム読込み
            toolStripMenuSet(ToolStrip)

            'テキストボックス初期化
            For Each obj In Me.Controls
                If TypeOf obj Is TextBox Then
                    AddHandler CType(obj, TextBox).GotFocus, AddressOf TextBox_GotFocus
                    ' An empty ContextMenuStrip replaces the built-in edit menu on right-click.
                    CType(obj, TextBox).ContextMenuStrip = New ContextMenuStrip
                End If
            Next
            '処理選択初期化
            opent.Checked = True
        Catch ex As Exception
            errProc("frmMTBANK_Load", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' After clearing, listDisp empties the list in entry mode. The code box is then unlocked and
    ''' focused for a new code.
    ''' </summary>
    Private Sub opent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opent.Click
        Try
            If initClr() Then
                ' データ表示
                If Not listDisp() Then
                    errProc("frmMTBANK-opent_Click", "ﾘｽﾄ表示に失敗しました。")
                    Exit Sub
                End If
                If txtLock() Then
                    bankcode.Focus()
                Else
                    errProc("frmMTBANK-opent_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
                End If
            Else
                errProc("frmMTBANK-opnet_Click", "初期化に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmMTBANK-opent_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clear the boxes, list every cached bank as code and name, then lock the code box so the
    ''' chosen row's key cannot be edited.
    ''' </summary>
    Private Sub opsyu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opsyu.Click
        Try
            '初期化処理
            If Not initClr() Then
                errProc("frmMTBANK-opsyu_Click", "初期化に失敗しました。")
                Exit Sub
            End If

            If Not listDisp() Then
                errProc("frmMTBANK-opsyu_Click", "ﾘｽﾄ表示に失敗しました。")
            ElseIf Not txtLock() Then
                errProc("frmMTBANK-opsyu_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
            End If

        Catch ex As Exception
            errProc("frmMTBANK-opsyu_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This follows the same sequence as opsyu_Click; txtLock locks the code box for delete as
    ''' well.
    ''' </summary>
    Private Sub opdel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opdel.Click
        Try
            '初期化処理
            If Not initClr() Then
                errProc("frmMTBANK-opdel_Click", "初期化に失敗しました。")
                Exit Sub
            End If

            If Not listDisp() Then
                errProc("frmMTBANK-opdel_Click", "ﾘｽﾄ表示に失敗しました。")
            ElseIf Not txtLock() Then
                errProc("frmMTBANK-opdel_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
            End If

        Catch ex As Exception
            errProc("frmMTBANK-opdel_Click", ex.ToString)
        End Try
    End Sub
    Private Sub kenlist_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles kenlist.SelectedIndexChanged
        Try
            ' The selection fills both boxes whatever the mode, from a fresh BANK query rather
            ' than from bankArray.
            If kenlist.SelectedIndices.Count > 0 Then
                If Not dataDisp(kenlist.Text) Then
                    errProc("frmMTBANK-kenlist_SelectedIndexChanged", "選択ﾃﾞｰﾀ表示に失敗しました。")
                End If
            End If
        Catch ex As Exception
            errProc("frmMTBANK-kenlist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   名称：initClr()
    '   機能：すべてのテキストボックス内容を消去して返します
    '   引数：
    '   戻値：成功=true
    '------------------------------------------------------------------------------------------------------------
    Private Function initClr() As Boolean
        Try
            bankcode.Text = Nothing
            bankname.Text = Nothing

            ' Focus goes to the code box even in modify or delete, where it is read-only.
            bankcode.Focus()
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------
    '   名称：listDisp()
    '   機能：銀行一覧をリストに表示します
    '   引数：
    '   戻値：成功=true
    '------------------------------------------------------------------------------------------------------------
    Private Function listDisp() As Boolean
        Dim chk As Boolean
        Dim sql As String = Nothing                '検索文字列
        Dim cnt As Integer = 0

        Try
            ' BANK is read only while the cache is empty. After an update the list shows changes
            ' only through what exeSQL does with bankArray.
            If bankArray.Count = 0 Then
                sql = "select * from BANK order by BANKCODE"
                chk = fetchBANK(sql, bankArray)
            End If

            ' In entry mode the list is always emptied; the other modes show every cached bank.
            If opent.Checked Then
                kenlist.Items.Clear()
            Else
                If bankArray.Count = 0 Then
                    kenlist.Items.Clear()
                Else
                    With kenlist
                        .Items.Clear()
                        For cnt = 0 To bankArray.Count - 1
                            ' Each row is the code padded to three characters, a space, and the
                            ' name, so code 1 with name X becomes '1   X'. dataDisp relies on this
                            ' layout and reads the code back from the first three characters.
                            .Items.Add(String.Format(bankArray(cnt).BANKCODE_R.PadRight(3)) & " " & bankArray(cnt).BANKNAME_R)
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
        Dim aryTmp As New ArrayList
        Dim sql As String = Nothing                '検索文字列
        Dim cnt As Integer = 0

        Try
            ' The first three characters of the row are trimmed and quote-escaped, so '1   X'
            ' looks up code 1. A code longer than three characters is cut to its first three.
            sql = "select * from BANK where BANKCODE = '" & Replace(Trim(Strings.Left(listData, 3)), "'", "''") & "'"
            ' If fetchBANK reports failure, the error is shown and True is still returned, so the
            ' caller adds no second message.
            If Not fetchBANK(sql, aryTmp) Then
                errProc("frmMTBANK-DataDisp", "表示ﾃﾞｰﾀ取得に失敗しました。")
            Else
                ' A query that returns no row makes aryTmp(0) throw, and the exception passes to
                ' the caller's Catch.
                bankcode.Text = aryTmp(0).BANKCODE_R
                bankname.Text = aryTmp(0).BANKNAME_R
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function txtLock() As Boolean
        Try
            ' In modify and delete the code is the key in the WHERE clause, so it is locked and
            ' dropped from the Tab order. Only entry mode can type a new code.
            If opsyu.Checked Or opdel.Checked Then
                With bankcode
                    .ReadOnly = True
                    .TabStop = False
                End With
            Else
                With bankcode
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
        Dim sql As String = Nothing
        Dim errMsg As String = Nothing
        Try
            ' 入力ﾁｪｯｸ
            If bankcode.Text = Nothing Then
                errMsg = "銀行ｺｰﾄﾞが入力されていません"
            ElseIf bankname.Text = Nothing Then
                errMsg = "銀行名が入力されていません"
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
        Dim sql As String = Nothing                '検索文字列

        Try
            Dim ans As Boolean = True
            '追加文字列生成
            sql = sql & "insert into BANK(BANKCODE,BANKNAME) values("
            ' The code is trimmed and its single quotes doubled. The name goes through cvInpData
            ' and is escaped the same way, but is not trimmed.
            sql = sql & "'" & Replace(Trim(bankcode.Text), "'", "''") & "',"
            sql = sql & "'" & Replace(cvInpData(bankname.Text), "'", "''") & "')"

            ' On success only the boxes are cleared; the list is not rebuilt, which matches
            ' listDisp leaving it empty in entry mode.
            If Not exeSQL(sql, "BANK", bankArray) Then
                Return False
            Else
                If Not initClr() Then
                    errProc("frmMTBANK-insSQL", "初期化に失敗しました。")
                End If
            End If
            Return True
        Catch ex As Exception
            ' Any exception becomes False, so the caller shows its own failure message instead of
            ' the exception text.
            Return False
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------
    '   名称：updSQL()
    '   機能：対象データをﾃｰﾌﾞﾙから更新する
    '------------------------------------------------------------------------------------------------------------
    Private Function updSQL() As Boolean
        Dim sql As String = Nothing                '検索文字列

        Try
            '更新文字列作成
            sql = sql & "update BANK set BANKNAME = '"
            ' Here the name is trimmed before cvInpData. The WHERE clause uses the code exactly as
            ' shown in the read-only box, which dataDisp filled from the selected row.
            sql = sql & Replace(cvInpData(Trim(bankname.Text)), "'", "''") & "'"
            sql = sql & " where BANKCODE = '" & Replace(bankcode.Text, "'", "''") & "'"

            ' After a successful update the boxes are cleared and the list rebuilt from bankArray.
            ' An exception here is rethrown rather than turned into False.
            If Not exeSQL(sql, "BANK", bankArray) Then
                Return False
            Else
                If Not initClr() Then
                    errProc("frmMTBANK-udpSQL", "初期化に失敗しました。")
                ElseIf Not listDisp() Then
                    errProc("frmMTBANK-updSQL", "ﾃﾞｰﾀ再表示に失敗しました。")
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
        Dim sql As String = Nothing                '検索文字列

        Try
            '削除文字列作成
            sql = sql & "delete from BANK where BANKCODE = '" & Replace(bankcode.Text, "'", "''") & "'"
            If Not exeSQL(sql, "BANK", bankArray) Then
                Return False
            Else
                If Not initClr() Then
                    errProc("frmMTBANK-delSQL", "初期化に失敗しました。")
                ElseIf Not listDisp() Then
                    errProc("frmMTBANK-delSQL", "ﾃﾞｰﾀ再表示に失敗しました。")
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub toolstripUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sql As String = Nothing                '検索文字列
        Dim chk As String = Nothing                'MsgBox戻り値
        '銀行作成
        Try
            ' Entry checks the code, then both fields, then that the trimmed code is not already
            ' in BANK, before inserting.
            If opent.Checked Then
                If bankcode.Text = Nothing Then
                    MsgBox("銀行コードが入力されていません", MsgBoxStyle.Exclamation, "銀行作成")
                    Exit Sub
                End If
                If dataCheck() <> Nothing Then
                    MsgBox(dataCheck, MsgBoxStyle.Information, "銀行作成")
                    Exit Sub
                End If
                ' 存在チェック
                sql = "select * from BANK where BANKCODE = '" & Replace(Trim(bankcode.Text), "'", "''") & "'"
                If Not existCheck(sql) Then
                    If Not insSQL() Then
                        errProc("frmMTBANK-toolstripUpd_Click", "ﾃﾞｰﾀ追加に失敗しました。")
                    End If
                Else
                    MsgBox("コードが重複しています", MsgBoxStyle.Exclamation, "銀行作成")
                End If
                Exit Sub
            ElseIf opsyu.Checked Then
                ' Modify needs both fields filled. The code comes from the selected row, so an
                ' empty code means nothing was chosen.
                If dataCheck() <> Nothing Then
                    MsgBox(dataCheck, MsgBoxStyle.Exclamation, "銀行作成")
                    Exit Sub
                End If
                If Not updSQL() Then
                    errProc("frmMTBANK-toolstripUpd_Click", "ﾃﾞｰﾀ修正に失敗しました。")
                End If
            ElseIf opdel.Checked Then
                ' Delete also requires both boxes filled, so a row must have been selected before
                ' the confirmation appears.
                If dataCheck() <> Nothing Then
                    MsgBox(dataCheck, MsgBoxStyle.Information, "銀行作成")
                    Exit Sub
                End If
                '削除実行YESNO Dialog(伝票には銀行名を保存しているため参照チェックなし)
                chk = CStr(MsgBox("銀行削除を実行します", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, _
                                 "銀行作成"))
                ' The numeric text of the MsgBoxResult is compared with vbYes; any other answer
                ' leaves the data untouched.
                If chk = vbYes Then
                    If Not delSQL() Then
                        errProc("frmMTBANK-toolstripUpd_Click", "ﾃﾞｰﾀ削除に失敗しました。")
                    End If
                End If
            End If
        Catch ex As Exception
            errProc("frmMTBANK-toolstripUpd_Click", ex.ToString)
        End Try
    End Sub
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '銀行作成終了
        Try
            ' Dispose closes the form at once; nothing in the boxes is saved.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmMTBANK-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ' テキストボックスにフォーカスが移動した時入力コードを選択状態にする
    Private Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        ' TryCast yields Nothing for a non-TextBox sender, making the With block throw into the
        ' Catch. Load attaches this handler only to text boxes.
        Dim txtbox As TextBox = TryCast(sender, System.Windows.Forms.TextBox)
        Try
            With txtbox
                .SelectionStart = 0
                .SelectionLength = Strings.Len(.Text)
            End With
        Catch ex As Exception
            errProc("frmMTBANK-TextBox_GotFocus", ex.ToString)
        End Try
    End Sub

    'ツールストリップ設定用メソッド
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        Try
            With toolStripItemUpd
                .Text = "更新(&U)"
                ' If an icon file cannot be loaded, New Bitmap throws, the Catch reports it, and
                ' the remaining steps are skipped, including wiring the Click handlers.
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
            errProc("frmMTBANK-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

End Class
