' Imports a CSV file of customers or suppliers into the FT10 or FS10 table, with the opTokui and
' opShiire option buttons choosing the table. cmdImp_Click lets the user pick a file and fills the
' nine mapping combo boxes from it. The preview tab then matches each CSV row's code against the
' table and marks it 未 for new or 済 for already present. The import button builds one INSERT per
' new code, joins them into a single script and runs it in one exeSQL call, while the delete
' button empties the whole selected table. tkDelSet is rerun after each change of mode or tab and
' after each import or delete, to decide whether deleting is allowed; every step reads the same
' combo boxes and the path in txtCsv, so a file must be chosen first.
Imports System.IO

Public Class frmImportTk
    '機能：取引先インポート処理
    '返送値：なし
    '機能説明：得意先又は仕入先データをインポートする
    '備考：
    '作成日：09/08/25
    Dim toolStripItemUpd, toolStripItemDel As New ToolStripButton
    ''' <summary>
    ''' These toolbar items are created with the form but only get their text, icons, place on the
    ''' ToolStrip and Click handlers in toolStripMenuSet during Load; tkDelSet, tabPage_Click and
    ''' cmdImp_Click later toggle the Enabled state of the import and delete buttons.
    ''' </summary>
    Dim toolStripSep As New ToolStripSeparator
    Dim toolStripItemEnd As New ToolStripButton

    Private Sub frmImportTk_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '共通項目の初期処理
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            ' Adds the buttons and wires their handlers, so it must run only once per form; a
            ' second call would add the items and handlers again.
            Call toolStripMenuSet(ToolStrip)
            ' The form starts in customer mode with import disabled until cmdImp_Click has loaded
            ' a file, and tkDelSet then sets the delete button for the customer table.
            opTokui.Checked = True
            toolStripItemUpd.Enabled = False
            Call tkDelSet()
        Catch ex As Exception
            Call errProc("frmImportTk_Load", ex.ToString)
        End Try
    End Sub


    Private Sub opTokui_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opTokui.Click
        Try
            ' Only the customer insert uses cmbTanto (the supplier insert writes a blank FS10020),
            ' so it is enabled here and disabled in opShiire_Click.
            If opTokui.Checked = True Then cmbTanto.Enabled = True
            ' Whether deleting is allowed depends on which table is selected, so it is recomputed
            ' on every mode switch.
            Call tkDelSet()
        Catch ex As Exception
            Call errProc("frmImportTk-opTokui_Click", ex.ToString)
        End Try
    End Sub

    Private Sub opShiire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opShiire.Click
        Try
            ' Supplier mode takes no person column, so the mapping for it is locked.
            If opShiire.Checked = True Then cmbTanto.Enabled = False
            Call tkDelSet()
        Catch ex As Exception
            Call errProc("frmImportTk-opShiire_Click", ex.ToString)
        End Try
    End Sub


    Private Sub tabPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabpage.Click
        '機能：タブページクリック
        '返送値：なし
        '機能説明：タブページクリック
        '備考：
        '作成日：09/08/25
        Try
            ' Page 0 holds the mapping controls; import is enabled there only when txtCsv holds a
            ' path. Any other page shows the preview, and both buttons are disabled there, so
            ' neither an import nor a delete can start from the preview.
            If tabpage.SelectedIndex = 0 Then
                Call tkDelSet()
                If txtCsv.Text <> Nothing Then toolStripItemUpd.Enabled = True Else toolStripItemUpd.Enabled = False
            Else
                toolStripItemUpd.Enabled = False
                toolStripItemDel.Enabled = False
                ' csvDataDisp returns True even when no file is chosen, so this message appears
                ' only on a False result; its exceptions instead reach the Catch below.
                If Not csvDataDisp() Then
                    Call errProc("frmImportTk-tabPage_Click", "csvデータ表示に失敗しました")
                End If
            End If
        Catch ex As Exception
            Call errProc("frmImportTk-tabPage_Click", ex.ToString)
        End Try
    End Sub

    Private Sub cmdImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImp.Click
        '機能：取引先インポート
        '返送値：なし
        '機能説明：csvデータ選択処理を行う
        '備考：
        '作成日：09/08/17
        Dim pathName As String = Nothing
        Dim recs() As String = New String() {}
        Dim retStr As String = Nothing
        Try
            ' GetPathName returns Nothing when the dialog is cancelled, so a cancel leaves the
            ' form unchanged.
            pathName = GetPathName()
            If pathName <> Nothing Then
                If File.Exists(pathName) Then
                    '選択されたcsvデータの読込に失敗した場合処理を抜ける
                    If Not csvDataSet(pathName, recs) Then Exit Sub
                    'csvファイル項目数をチェック
                    If csvErrCheck(pathName) = Nothing Then
                        ' tk10Disp returns Nothing on success; txtCsv, the tooltip and the import
                        ' button are updated only then, so a failed load keeps the previous path
                        ' and mapping state.
                        retStr = tk10Disp(recs)
                        If retStr = Nothing Then
                            txtCsv.Text = pathName
                            ' As a Static local it is created on the first run for this form
                            ' instance and reused, so repeated imports update one tooltip instead
                            ' of creating another each time.
                            Static ToolTip1 As New System.Windows.Forms.ToolTip
                            ToolTip1.SetToolTip(txtCsv, pathName)
                            toolStripItemUpd.Enabled = True
                        Else
                            Call errProc("frmImportTk-cmdImp_Click", retStr)
                        End If
                    Else
                        ' Shown when csvErrCheck returns anything other than Nothing; the combo
                        ' boxes and txtCsv are left as they were.
                        MsgBox("「" & pathName & "」" & vbNewLine & "のファイル構造が不正です、csvファイルを開いて確認して下さい。", MsgBoxStyle.Exclamation + _
                                        MsgBoxStyle.OkOnly, "取引先インポート処理")
                    End If
                End If
            End If
        Catch ex As Exception
            Call errProc("frmImportTk-cmdImp_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the nine mapping combo boxes in a fixed order and stops at the first failure,
    ''' returning its message; Nothing means all nine succeeded. cmbTkCode and cmbTkName get Nothing
    ''' as the third argument and are read elsewhere at SelectedIndex, while the other seven get
    ''' "--" and are read at SelectedIndex - 1, with "--" meaning the field is not imported.
    ''' </summary>
    Private Function tk10Disp(ByRef csvArray() As String) As String
        '機能：cmbBoxにテキストを入れる
        '返送値：エラーメッセージ
        '機能説明：取引先10項目に取り込んだテキストを入れる
        '備考：
        '作成日：09/08/17
        Dim retStr As String = Nothing
        Try
            If cmbSet(cmbTkCode, csvArray, Nothing) = True Then
                If cmbSet(cmbTanto, csvArray, "--") = True Then
                    If cmbSet(cmbTkName, csvArray, Nothing) = True Then
                        If cmbSet(cmbKana, csvArray, "--") = True Then
                            If cmbSet(cmbZipNo, csvArray, "--") = True Then
                                If cmbSet(cmbAdr1, csvArray, "--") = True Then
                                    If cmbSet(cmbAdr2, csvArray, "--") = True Then
                                        If cmbSet(cmbShime, csvArray, "--") = True Then
                                            If cmbSet(cmbUriKin, csvArray, "--") = True Then
                                                'アウト
                                            Else
                                                retStr = "売掛残高セットエラー"
                                            End If
                                        Else
                                            retStr = "締日セットエラー"
                                        End If
                                    Else
                                        retStr = "住所②セットエラー"
                                    End If
                                Else
                                    retStr = "住所①セットエラー"
                                End If
                            Else
                                retStr = "郵便番号セットエラー"
                            End If
                        Else
                            retStr = "フリガナセットエラー"
                        End If
                    Else
                        retStr = "取引先名セットエラー"
                    End If
                Else
                    retStr = "担当者セットエラー"
                End If
            Else
                retStr = "取引先コードセットエラー"
            End If
        Catch ex As Exception
            ' Rethrows so cmdImp_Click reports the exception through errProc.
            Throw
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Builds one INSERT for CSV row i into FT10 (customer) or FS10 (supplier), always listing 17
    ''' columns; the values must be appended in exactly the order of the column list, so adding or
    ''' removing a column means changing both. The result ends in ";" so toolstripUpd_Click can join
    ''' many of them into one script.
    ''' </summary>
    Private Function insSQL(ByVal i As Long, ByRef csvArray(,) As String) As String
        '機能：インサートSQLを作成する
        '返送値：インサートSQL
        '機能説明：インサートSQLを作成する
        '備考：
        '作成日：09/08/18
        Dim retStr As String = Nothing
        Try
            If opTokui.Checked = True Then
                retStr = "insert into FT10(FT10010,FT10020,FT10030,FT10040,FT10050,FT10060,FT10070,FT10080,"
                retStr &= "FT10090,FT10100,FT10110,FT10120,FT10130,FT10140,FT10150,FT10160,FT10170"
                retStr &= ") values ("
                ' The code and name columns are read at SelectedIndex itself, unlike the optional
                ' fields below; sqlQuote turns a value such as A'B into A''B inside the quotes.
                retStr &= "'" & sqlQuote(csvArray(i, cmbTkCode.SelectedIndex)) & "',"
                ' A "--" mapping writes a single-space string rather than reading the array, so no
                ' column is looked up at SelectedIndex - 1 for it.
                If cmbTanto.Text = "--" Then
                    retStr &= "' ',"
                Else
                    ' Keeps only the first three characters and then trims them, e.g. " 12345"
                    ' becomes " 12" and then "12", before spaceSet and quoting.
                    retStr &= "'" & sqlQuote(spaceSet(Trim(Strings.Left(csvArray(i, cmbTanto.SelectedIndex - 1), 3)))) & "',"
                End If
                ' FT10030 and FT10040 are always written as the literal '000' and FT10050 as a
                ' blank, whatever the CSV holds.
                retStr &= "'" & "000" & "',"
                retStr &= "'" & "000" & "',"
                retStr &= "' ',"
                retStr &= "'" & sqlQuote(csvArray(i, cmbTkName.SelectedIndex)) & "',"
                ' The kana, postal code and two address fields follow one pattern: a single space
                ' for "--", otherwise the mapped column passed through spaceSet and sqlQuote.
                If cmbKana.Text = "--" Then
                    retStr &= "' ',"
                Else
                    retStr &= "'" & sqlQuote(spaceSet(csvArray(i, cmbKana.SelectedIndex - 1))) & "',"
                End If
                If cmbZipNo.Text = "--" Then
                    retStr &= "' ',"
                Else
                    retStr &= "'" & sqlQuote(spaceSet(csvArray(i, cmbZipNo.SelectedIndex - 1))) & "',"
                End If
                If cmbAdr1.Text = "--" Then
                    retStr &= "' ',"
                Else
                    retStr &= "'" & sqlQuote(spaceSet(csvArray(i, cmbAdr1.SelectedIndex - 1))) & "',"
                End If
                If cmbAdr2.Text = "--" Then
                    retStr &= "' ',"
                Else
                    retStr &= "'" & sqlQuote(spaceSet(csvArray(i, cmbAdr2.SelectedIndex - 1))) & "',"
                End If
                ' The two phone columns and the fax column are never filled from the CSV.
                retStr &= "' ',"       '電話１
                retStr &= "' ',"       '電話２
                retStr &= "' ',"        'FAX
                ' AndAlso keeps the column lookup from running when "--" is chosen; a non-numeric
                ' value such as 末 also falls to the blank branch, while a numeric one like 20 is
                ' passed through shimeInt and quoted.
                If cmbShime.Text <> "--" AndAlso IsNumeric(csvArray(i, cmbShime.SelectedIndex - 1)) Then
                    retStr &= "'" & shimeInt(csvArray(i, cmbShime.SelectedIndex - 1)) & "',"      '締日
                Else
                    retStr &= "' ',"       '締日
                End If
                ' Status and corporate code are always blank on import.
                retStr &= "' ',"        '得意先状態　処理状況「３」を選択すると【無効】になる。
                retStr &= "' ',"       '法人コード
                ' The balance is the only unquoted value and closes the VALUES list; "--" or a
                ' non-numeric cell such as abc becomes the literal 0, so the column always
                ' receives a number.
                If cmbUriKin.Text = "--" Then
                    retStr &= 0 & ")"
                Else
                    If IsNumeric(csvArray(i, cmbUriKin.SelectedIndex - 1)) Then
                        retStr &= zeroSet(csvArray(i, cmbUriKin.SelectedIndex - 1)) & ")"
                    Else
                        retStr &= 0 & ")"
                    End If
                End If
                ' The trailing semicolon separates this statement from the next one in the
                ' concatenated script.
                retStr &= ";"
            Else
                ' Same 17-column layout for suppliers, except FS10020 is always blank and the
                ' closing day is written as the raw CSV text rather than through shimeInt.
                retStr = "insert into FS10(FS10010,FS10020,FS10030,FS10040,FS10050,FS10060,FS10070,FS10080,"
                retStr &= "FS10090,FS10100,FS10110,FS10120,FS10130,FS10140,FS10150,FS10160,FS10170"
                retStr &= ") values ("
                retStr &= "'" & sqlQuote(csvArray(i, cmbTkCode.SelectedIndex)) & "',"
                retStr &= "' ',"       '部門コード
                retStr &= "'" & "000" & "',"
                retStr &= "'" & "000" & "',"
                retStr &= "' ',"
                retStr &= "'" & sqlQuote(csvArray(i, cmbTkName.SelectedIndex)) & "',"
                If cmbKana.Text = "--" Then
                    retStr &= "' ',"
                Else
                    retStr &= "'" & sqlQuote(spaceSet(csvArray(i, cmbKana.SelectedIndex - 1))) & "',"
                End If
                If cmbZipNo.Text = "--" Then
                    retStr &= "' ',"
                Else
                    retStr &= "'" & sqlQuote(spaceSet(csvArray(i, cmbZipNo.SelectedIndex - 1))) & "',"
                End If
                If cmbAdr1.Text = "--" Then
                    retStr &= "' ',"
                Else
                    retStr &= "'" & sqlQuote(spaceSet(csvArray(i, cmbAdr1.SelectedIndex - 1))) & "',"
                End If
                If cmbAdr2.Text = "--" Then
                    retStr &= "' ',"
                Else
                    retStr &= "'" & sqlQuote(spaceSet(csvArray(i, cmbAdr2.SelectedIndex - 1))) & "',"
                End If
                retStr &= "' ',"       '電話１
                retStr &= "' ',"       '電話２
                retStr &= "' ',"        'FAX
                If cmbShime.Text <> "--" AndAlso IsNumeric(csvArray(i, cmbShime.SelectedIndex - 1)) Then
                    ' IsNumeric has already passed, so the cell is inserted as it stands inside
                    ' quotes.
                    retStr &= "'" & csvArray(i, cmbShime.SelectedIndex - 1) & "',"      '締日
                Else
                    retStr &= "' ',"       '締日
                End If
                retStr &= "' ',"        '得意先状態　処理状況「３」を選択すると【無効】になる。
                retStr &= "' ',"       '法人コード
                If cmbUriKin.Text = "--" Then
                    retStr &= 0 & ")"
                Else
                    If IsNumeric(csvArray(i, cmbUriKin.SelectedIndex - 1)) Then
                        retStr &= zeroSet(csvArray(i, cmbUriKin.SelectedIndex - 1)) & ")"
                    Else
                        retStr &= 0 & ")"
                    End If
                End If
                retStr &= ";"
            End If
        Catch ex As Exception
            Throw
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a SQL string literal, e.g. A'B becomes
    ''' A''B.
    ''' </summary>
    Private Function sqlQuote(ByVal value As String) As String
        'SQL文字列リテラル用に単一引用符をエスケープする
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Shows an open-file dialog titled for the current mode and returns the chosen path, or
    ''' Nothing when the user cancels.
    ''' </summary>
    Private Function GetPathName() As String
        '機能：csvデータを選択する
        '返送値：選択されたファイルパス
        '機能説明：csvデータを選択する処理を行う
        '備考：
        '作成日：09/08/17
        Dim pathName As String = Nothing
        Dim csvOpen As New OpenFileDialog()
        Dim ttl As String = Nothing
        Try
            If opTokui.Checked = True Then
                ttl = "得意先"
            Else
                ttl = "仕入先"
            End If
            With csvOpen
                'デフォルトディレクトリの設定
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                'フィルターを設定する
                .Filter = "CSVファイル(*.CSV;*.csv)|*.csv"
                .Title = ttl & "インポートファイルを選択して下さい"
                'ダイアログボックスを閉じる前に現在のディレクトリを復元するようにする
                .RestoreDirectory = True
                ' ファイル必ず存在チェック
                .CheckFileExists = True
                'ディレクトリの存在をチェックする
                .CheckPathExists = True
            End With

            ' FileName is read only on OK, so any other result leaves pathName as Nothing.
            If csvOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                pathName = csvOpen.FileName
            End If
        Catch ex As Exception
            Throw
        End Try
        Return pathName
    End Function

    ''' <summary>
    ''' Import handler: confirms the mapping with the user, reads every CSV row, skips codes already
    ''' in the table, joins an INSERT for each remaining row into one script and runs it with a
    ''' single exeSQL call.
    ''' </summary>
    Private Sub toolstripUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '機能：取引先データインポート処理
        '返送値：なし
        '機能説明：取引先データインポートを行う
        '備考：
        '作成日：09/08/19
        Dim retst As String = Nothing
        Dim str, mstr, sqlstr, rstr As String
        Dim csvArray(,) As String = New String(-1, -1) {}
        Dim i As Long = 0
        Dim sqlCnt As Long = 0
        Dim txt As String = Nothing
        rstr = Nothing
        Try
            If opTokui.Checked = True Then
                txt = "得意先"
            Else
                txt = "仕入先"
            End If
            ' The skip-header choice is shown in the confirmation and also passed to csvDataGet,
            ' so the message matches the rows that are actually read.
            If chkSkip.Checked = True Then
                str = "【一行目を見出しとしてスキップする】"
            Else
                str = "【一行目を見出しとしてスキップしない】"
            End If
            If opTokui.Checked = True Then
                mstr = "下記内容でインポートを開始します" & vbNewLine & vbNewLine & str & vbNewLine & vbNewLine & "得意先コード : " & cmbTkCode.Text & vbNewLine & "担当者コード : " & cmbTanto.Text & vbNewLine & "得意先名　　 : " & cmbTkName.Text & vbNewLine & "フリガナ　　 : " & cmbKana.Text & vbNewLine & "郵便番号　　 : " & cmbZipNo.Text & vbNewLine & "住所①　　　 : " & cmbAdr1.Text & vbNewLine & "住所②　　　 : " & cmbAdr2.Text & vbNewLine & "締日　　　　 : " & cmbShime.Text & vbNewLine & "売掛残高　　 : " & cmbUriKin.Text
            Else
                ' The supplier text omits the person mapping and labels the balance as 買掛残高,
                ' though both modes read it from cmbUriKin.
                mstr = "下記内容でインポートを開始します" & vbNewLine & vbNewLine & str & vbNewLine & vbNewLine & "仕入先コード : " & cmbTkCode.Text & vbNewLine & "仕入先名　　 : " & cmbTkName.Text & vbNewLine & "フリガナ　　 : " & cmbKana.Text & vbNewLine & "郵便番号　　 : " & cmbZipNo.Text & vbNewLine & "住所①　　　 : " & cmbAdr1.Text & vbNewLine & "住所②　　　 : " & cmbAdr2.Text & vbNewLine & "締日　　　　 : " & cmbShime.Text & vbNewLine & "買掛残高　　 : " & cmbUriKin.Text
            End If
            retst = MsgBox(mstr, _
                    MsgBoxStyle.Exclamation + _
                    MsgBoxStyle.YesNo, txt & "インポート処理")
            ' Any answer other than Yes ends the handler with nothing changed.
            If retst = MsgBoxResult.Yes Then
                Dim savestr As String = Nothing
                If Strings.Right(FETCHCLS.GetPath(), 1) = "\" Then
                    savestr = FETCHCLS.GetPath()
                Else
                    savestr = FETCHCLS.GetPath() & "\"
                End If
                '選択されたファイルにインサートする
                If csvDataGet(txtCsv.Text, chkSkip.Checked, csvArray) Then
                    Me.Cursor = Cursors.WaitCursor
                    ' On a two-dimensional array LBound and UBound without a rank argument give
                    ' the bounds of the first dimension, so i walks the CSV rows.
                    For i = LBound(csvArray) To UBound(csvArray)
                        Me.Cursor = Cursors.WaitCursor
                        sqlstr = Nothing
                        If opTokui.Checked = True Then
                            ' Looks up the row's code in the selected table; existCheck decides
                            ' below whether the row is skipped.
                            sqlstr = "select * from FT10 where FT10010 = '" & sqlQuote(csvArray(i, cmbTkCode.SelectedIndex)) & "'"
                        Else
                            sqlstr = "select * from FS10 where FS10010 = '" & sqlQuote(csvArray(i, cmbTkCode.SelectedIndex)) & "'"
                        End If
                        '２重登録チェック
                        If Not FETCHCLS.existCheck(sqlstr) Then
                            'インサートSQL文準備
                            rstr = rstr & insSQL(i, csvArray)
                            ' Only rows whose code is not yet in the table are counted and
                            ' scripted; because nothing is inserted until after the loop, a code
                            ' repeated within the CSV passes this check each time and is scripted
                            ' each time.
                            sqlCnt = sqlCnt + 1
                        End If
                        ' DoEvents after the label update lets the status bar repaint during a
                        ' long file.
                        MellaVex.ToolStripStatusLabelOp.Text = "インサートSQLを作成中です…" & "(" & sqlCnt & "件)"
                        System.Windows.Forms.Application.DoEvents()
                    Next
                    MellaVex.ToolStripStatusLabelOp.Text = "インサートSQLを実行中です…"
                    ' The whole script runs in one call; on failure errProc reports it, but the
                    ' status reset, tkDelSet and the completion message below still run.
                    If Not FETCHCLS.exeSQL(rstr, Nothing, Nothing) Then
                        Call errProc("frmImportTk-toolstripUpd_Click", "取引先インポートに失敗しました。")
                    End If
                    ' The status text and cursor are reset whether or not the script succeeded.
                    Call barInit()
                    MellaVex.ToolStripStatusLabelOp.Text = Nothing
                    Me.Cursor = Cursors.Default
                    '再セット
                    tkDelSet()
                    ' Shown after tkDelSet has recomputed the delete button for the table's new
                    ' state.
                    MsgBox(txt & "データインポート完了しました。", MsgBoxStyle.Information, txt & "インポート処理")
                End If
            End If
        Catch ex As Exception
            Call errProc("frmImportTk_toolstripUpd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row of FT10 or FS10, depending on the selected mode, after a Yes/No
    ''' confirmation.
    ''' </summary>
    Private Sub toolstripDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '機能：得意先データ一括削除処理
        '返送値：なし
        '機能説明：得意先データ一括処理を行う
        '備考：
        '作成日：09/08/25
        Dim retSt, retSQL As String
        retSQL = Nothing
        retSt = Nothing
        Try
            If opTokui.Checked = True Then
                ' The option button caption names the table in the prompt, so changing that
                ' caption changes the message text.
                retSt = MsgBox(opTokui.Text & "全件削除を実行します、よろしいですか", _
                            MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "取引先インポート")
            Else
                retSt = MsgBox(opShiire.Text & "全件削除を実行します、よろしいですか", _
                            MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "取引先インポート")
            End If

            If retSt = MsgBoxResult.Yes Then
                If opTokui.Checked = True Then
                    retSQL = "delete from FT10"
                Else
                    retSQL = "delete from FS10"
                End If
                ' Only a successful delete shows the confirmation and reruns tkDelSet, which then
                ' disables the delete button because the table is empty.
                If FETCHCLS.exeSQL(retSQL, Nothing, Nothing) Then
                    If opTokui.Checked = True Then
                        MsgBox(opTokui.Text & "削除を実行しました", MsgBoxStyle.Information, "取引先インポート")
                    Else
                        MsgBox(opShiire.Text & "削除を実行しました", MsgBoxStyle.Information, "取引先インポート")
                    End If
                    Call tkDelSet()
                Else
                    Call errProc("frmImportTk-toolstripDel_Click", "データ一括削除に失敗しました")
                End If
            End If

        Catch ex As Exception
            Call errProc("frmImportTk_toolstripDel_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form; the toolbar handler is attached in toolStripMenuSet.
    ''' </summary>
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '機能：閉じる
        '返送値：なし
        '機能説明：閉じる処理を行う
        '備考：
        '作成日：09/08/25
        Try
            Me.Close()
        Catch ex As Exception
            Call errProc("frmImportTk-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the preview list. The ten columns are always recreated first; then, if a file is
    ''' chosen, every CSV row is listed. Rows whose code is not in the table show the mapped CSV
    ''' values and 未, while rows already present show the stored table values and 済.
    ''' </summary>
    Private Function csvDataDisp() As Boolean
        '機能：csvデータを表示する処理
        '返送値：処理結果
        '機能説明：csvデータを表示する処理を行う
        '備考：
        '作成日：09/08/17
        Dim csvArray(,) As String = New String(-1, -1) {}
        Dim i, iX As Long
        Dim sqlstr As String = Nothing
        Dim FT10Array As New ArrayList
        Dim KEYS As New ArrayList
        Dim FT10FlagCnt As Long = 0
        Dim FS10Array As New ArrayList
        Dim FS10KEYS As New ArrayList
        Dim FS10FlagCnt As Long = 0
        Dim itemx As ListViewItem
        Try
            With dataView
                ' Columns are cleared on each call so switching mode or revisiting the tab does
                ' not stack headers, and the width is reset to 705 before rows are counted.
                .Columns.Clear()
                .Width = 705
                .View = View.Details           '表示スタイルの変更：コラムヘッダー
                .LabelEdit = False             'アイテムのラベルを編集を不可にする
                .HideSelection = False         'コントロール失った時、選択されたアイテムが強調する
                .AllowColumnReorder = True     '列の順序を変更することを許可する
                .FullRowSelect = True          '項目を選択した場合行全体が選択される
                .GridLines = True              'アイテムの境界線を表示する
                ' In supplier mode the second column keeps its place but has no header and is
                ' filled with blanks, so both modes share the same ten-column layout.
                If opTokui.Checked Then
                    .Columns.Add("得意先コード", 70, HorizontalAlignment.Left)
                    .Columns.Add("担当", 40, HorizontalAlignment.Right)
                    .Columns.Add("得意先名", 100, HorizontalAlignment.Left)
                Else
                    .Columns.Add("仕入先コード", 70, HorizontalAlignment.Left)
                    .Columns.Add("", 40, HorizontalAlignment.Right)
                    .Columns.Add("仕入先名", 100, HorizontalAlignment.Left)
                End If
                .Columns.Add("フリガナ", 80, HorizontalAlignment.Left)
                .Columns.Add("郵便番号", 80, HorizontalAlignment.Left)
                .Columns.Add("住所①", 100, HorizontalAlignment.Left)
                .Columns.Add("住所②", 100, HorizontalAlignment.Left)
                .Columns.Add("締日", 40, HorizontalAlignment.Right)
                .Columns.Add("残高", 60, HorizontalAlignment.Right)
                .Columns.Add("状", 30, HorizontalAlignment.Center)
            End With
            ' Returns True after the message, so tabPage_Click does not also report a failure when
            ' no file is chosen.
            If txtCsv.Text = Nothing Then
                MsgBox("csvデータが未選択です", MsgBoxStyle.Exclamation, "取引先インポート")
                Return True
            End If
            If opTokui.Checked = True Then
                sqlstr = "select * from FT10 order by FT10010"
                ' KEYS is built in the same order as FT10Array, so an index found in KEYS points
                ' at the matching record; if fetchFT10 returns False, KEYS stays empty and every
                ' row shows as 未.
                If FETCHCLS.fetchFT10(sqlstr, FT10Array) Then
                    For iX = 0 To FT10Array.Count - 1
                        KEYS.Add(FT10Array(iX).FT10010R)
                    Next
                End If
                If csvDataGet(txtCsv.Text, chkSkip.Checked, csvArray) Then
                    Me.Cursor = Cursors.WaitCursor
                    With dataView
                        .Items.Clear()
                        ' BeginUpdate and EndUpdate suppress repainting while rows are added.
                        .BeginUpdate()
                        For i = LBound(csvArray) To UBound(csvArray)
                            itemx = New ListViewItem
                            itemx.Text = csvArray(i, cmbTkCode.SelectedIndex)
                            ' ArrayList.IndexOf uses exact equality, so 001 and 1 do not match,
                            ' and a code found in the table gives its position instead of -1.
                            FT10FlagCnt = KEYS.IndexOf(csvArray(i, cmbTkCode.SelectedIndex))
                            If FT10FlagCnt = (-1) Then
                                ' The preview shows the raw CSV cell, without the three-character
                                ' trim, spaceSet or shimeInt that insSQL applies.
                                If cmbTanto.Text = "--" Then
                                    itemx.SubItems.Add(" ")
                                Else
                                    itemx.SubItems.Add(csvArray(i, cmbTanto.SelectedIndex - 1))
                                End If
                                itemx.SubItems.Add(csvArray(i, cmbTkName.SelectedIndex))
                                If cmbKana.Text = "--" Then
                                    itemx.SubItems.Add(" ")
                                Else
                                    itemx.SubItems.Add(csvArray(i, cmbKana.SelectedIndex - 1))
                                End If
                                If cmbZipNo.Text = "--" Then
                                    itemx.SubItems.Add(" ")
                                Else
                                    itemx.SubItems.Add(csvArray(i, cmbZipNo.SelectedIndex - 1))
                                End If
                                If cmbAdr1.Text = "--" Then
                                    itemx.SubItems.Add(" ")
                                Else
                                    itemx.SubItems.Add(csvArray(i, cmbAdr1.SelectedIndex - 1))
                                End If
                                If cmbAdr2.Text = "--" Then
                                    itemx.SubItems.Add(" ")
                                Else
                                    itemx.SubItems.Add(csvArray(i, cmbAdr2.SelectedIndex - 1))
                                End If
                                If cmbShime.Text = "--" Then
                                    itemx.SubItems.Add(" ")
                                Else
                                    itemx.SubItems.Add(csvArray(i, cmbShime.SelectedIndex - 1))
                                End If
                                If cmbUriKin.Text = "--" Then
                                    itemx.SubItems.Add(" ")
                                Else
                                    itemx.SubItems.Add(csvArray(i, cmbUriKin.SelectedIndex - 1))
                                End If
                                itemx.SubItems.Add("未")
                                .Items.Add(itemx)
                            Else
                                ' Shows the stored row instead of the CSV; the fields FT10020,
                                ' FT10060 to FT10100, FT10140 and FT10170 match the positions
                                ' insSQL writes for person, name, kana, postal code, addresses,
                                ' closing day and balance.
                                itemx.SubItems.Add(FT10Array(FT10FlagCnt).FT10020R)
                                itemx.SubItems.Add(FT10Array(FT10FlagCnt).FT10060R)
                                itemx.SubItems.Add(FT10Array(FT10FlagCnt).FT10070R)
                                itemx.SubItems.Add(FT10Array(FT10FlagCnt).FT10080R)
                                itemx.SubItems.Add(FT10Array(FT10FlagCnt).FT10090R)
                                itemx.SubItems.Add(FT10Array(FT10FlagCnt).FT10100R)
                                itemx.SubItems.Add(FT10Array(FT10FlagCnt).FT10140R)
                                itemx.SubItems.Add(FT10Array(FT10FlagCnt).FT10170R)
                                itemx.SubItems.Add("済")
                                .Items.Add(itemx)
                            End If
                            ' DoEvents keeps the form responsive while long files are listed.
                            System.Windows.Forms.Application.DoEvents()
                        Next
                        .EndUpdate()
                        Me.Cursor = Cursors.Default
                        ' Because UBound is the last row index, 21 or more rows widen the list by
                        ' 14 pixels.
                        If UBound(csvArray) >= 20 Then .Width = 719 Else .Width = 705
                    End With
                Else
                    ' Reached when csvDataGet returns False; the columns are already rebuilt, but
                    ' no rows are added.
                    MsgBox("表示得意先データがありません", MsgBoxStyle.Information, "取引先データインポート")
                End If
            Else
                ' Supplier branch: the same steps against FS10, with FS10KEYS aligned to FS10Array
                ' in the same way.
                sqlstr = "select * from FS10 order by FS10010"
                If FETCHCLS.fetchFS10(sqlstr, FS10Array) Then
                    For iX = 0 To FS10Array.Count - 1
                        FS10KEYS.Add(FS10Array(iX).FS10010R)
                    Next
                End If
                If csvDataGet(txtCsv.Text, chkSkip.Checked, csvArray) Then
                    Me.Cursor = Cursors.WaitCursor
                    With dataView
                        .Items.Clear()
                        .BeginUpdate()
                        For i = LBound(csvArray) To UBound(csvArray)
                            itemx = New ListViewItem
                            itemx.Text = csvArray(i, cmbTkCode.SelectedIndex)
                            FS10FlagCnt = FS10KEYS.IndexOf(csvArray(i, cmbTkCode.SelectedIndex))
                            If FS10FlagCnt = (-1) Then
                                ' The blank second column keeps the supplier rows aligned with the
                                ' shared headers.
                                itemx.SubItems.Add(" ")
                                itemx.SubItems.Add(csvArray(i, cmbTkName.SelectedIndex))
                                If cmbKana.Text = "--" Then
                                    itemx.SubItems.Add(" ")
                                Else
                                    itemx.SubItems.Add(csvArray(i, cmbKana.SelectedIndex - 1))
                                End If
                                If cmbZipNo.Text = "--" Then
                                    itemx.SubItems.Add(" ")
                                Else
                                    itemx.SubItems.Add(csvArray(i, cmbZipNo.SelectedIndex - 1))
                                End If
                                If cmbAdr1.Text = "--" Then
                                    itemx.SubItems.Add(" ")
                                Else
                                    itemx.SubItems.Add(csvArray(i, cmbAdr1.SelectedIndex - 1))
                                End If
                                If cmbAdr2.Text = "--" Then
                                    itemx.SubItems.Add(" ")
                                Else
                                    itemx.SubItems.Add(csvArray(i, cmbAdr2.SelectedIndex - 1))
                                End If
                                If cmbShime.Text = "--" Then
                                    itemx.SubItems.Add(" ")
                                Else
                                    itemx.SubItems.Add(csvArray(i, cmbShime.SelectedIndex - 1))
                                End If
                                If cmbUriKin.Text = "--" Then
                                    itemx.SubItems.Add(" ")
                                Else
                                    itemx.SubItems.Add(csvArray(i, cmbUriKin.SelectedIndex - 1))
                                End If
                                itemx.SubItems.Add("未")
                                .Items.Add(itemx)
                            Else
                                ' Existing supplier rows also leave the second column empty and
                                ' then show FS10060 to FS10100, FS10140 and FS10170.
                                itemx.SubItems.Add("")
                                itemx.SubItems.Add(FS10Array(FS10FlagCnt).FS10060R)
                                itemx.SubItems.Add(FS10Array(FS10FlagCnt).FS10070R)
                                itemx.SubItems.Add(FS10Array(FS10FlagCnt).FS10080R)
                                itemx.SubItems.Add(FS10Array(FS10FlagCnt).FS10090R)
                                itemx.SubItems.Add(FS10Array(FS10FlagCnt).FS10100R)
                                itemx.SubItems.Add(FS10Array(FS10FlagCnt).FS10140R)
                                itemx.SubItems.Add(FS10Array(FS10FlagCnt).FS10170R)
                                itemx.SubItems.Add("済")
                                .Items.Add(itemx)
                            End If
                            System.Windows.Forms.Application.DoEvents()
                        Next
                        .EndUpdate()
                        Me.Cursor = Cursors.Default
                        ' The supplier list widens only from 26 rows, since the check is UBound 25
                        ' or more.
                        If UBound(csvArray) >= 25 Then .Width = 719 Else .Width = 705
                    End With
                Else
                    MsgBox("表示仕入先データがありません", MsgBoxStyle.Information, "取引先データインポート")
                End If
            End If
            ' True whenever no exception occurs; exceptions are rethrown to tabPage_Click.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Enables the delete button only when the selected table has at least one row and FS50 holds
    ''' no row in the range tied to the mode: FS50010 &lt;= '2' for customers, &gt;= '3' for
    ''' suppliers.
    ''' </summary>
    Private Sub tkDelSet()
        Dim sqlstr As String = Nothing
        Try
            If opTokui.Checked = True Then
                sqlstr = "select * from FT10"
            Else
                sqlstr = "select * from FS10"
            End If
            ' An empty table disables delete and skips the FS50 check.
            If Not FETCHCLS.existCheck(sqlstr) Then
                toolStripItemDel.Enabled = False
                Exit Sub
            Else
                toolStripItemDel.Enabled = True
                sqlstr = Nothing
                If opTokui.Checked = True Then
                    sqlstr = "select * from FS50"
                    ' The bounds are compared as text, so the result follows string ordering of
                    ' FS50010.
                    sqlstr &= " where FS50010 <= '2'"
                Else
                    sqlstr = "select * from FS50"
                    sqlstr &= " where FS50010 >= '3'"
                End If
                ' Any matching FS50 row overrides the enable just set above.
                If FETCHCLS.existCheck(sqlstr) Then toolStripItemDel.Enabled = False
            End If
        Catch ex As Exception
            ' Rethrows to the calling handler, which reports the exception through errProc.
            Throw
        End Try
    End Sub

    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)
        Try
            With toolStripItemUpd
                .Text = "インポート(&I)"
                ' Icons load from the application folder; if a file is missing the Bitmap
                ' constructor throws, the Catch reports it, and items and handlers after that
                ' point are not added.
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_refresh_blue.gif")
            End With
            toolStripName.Items.Add(toolStripItemUpd)
            With toolStripItemDel
                .Text = "削除(&D)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/table_delete.gif")
            End With
            toolStripName.Items.Add(toolStripItemDel)
            toolStripName.Items.Add(toolStripSep)
            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)
            ' イベントリスナーの生成
            AddHandler toolStripItemUpd.Click, New _
                  System.EventHandler(AddressOf toolstripUpd_Click)
            ' The buttons are plain fields rather than WithEvents, so their Click events can only
            ' be connected with AddHandler; each handler is attached once because this method runs
            ' only from Load.
            AddHandler toolStripItemDel.Click, New _
                  System.EventHandler(AddressOf toolstripDel_Click)
            AddHandler toolStripItemEnd.Click, New _
                  System.EventHandler(AddressOf toolstripEnd_Click)
        Catch ex As Exception
            Call errProc("frmImportTk-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

End Class
