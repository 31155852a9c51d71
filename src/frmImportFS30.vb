Imports System.IO

''' <summary>
''' 商品(FS30)をcsvファイルからインポートする。登録済みの商品コードは取り込まない。
''' </summary>
Public Class frmImportFS30
    '機能：商品インポート処理
    '返送値：なし
    '機能説明：商品データをインポートする
    '備考：
    Dim toolStripItemUpd, toolStripItemDel As New ToolStripButton
    ''' <summary>
    ''' The four toolbar items live as long as the form. toolStripMenuSet adds them to ToolStrip and
    ''' wires their Click handlers. The enabled state of the import and delete buttons is changed
    ''' only by Load, tabPage_Click, cmdImp_Click and syDelSet.
    ''' </summary>
    Dim toolStripSep As New ToolStripSeparator
    Dim toolStripItemEnd As New ToolStripButton

    Private Sub frmImportFS30_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '共通項目の初期処理
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            ' toolStripMenuSet must run once, here, because each call adds the items again and
            ' attaches another Click handler to each button, so a second call would run every
            ' action twice.
            Call toolStripMenuSet(ToolStrip)
            ' Import stays disabled until cmdImp_Click has accepted a CSV file and filled the
            ' column combos.
            toolStripItemUpd.Enabled = False
            Call syDelSet()
        Catch ex As Exception
            ' Load errors are reported and swallowed, so the form still opens.
            Call errProc("frmImportFS30_Load", ex.ToString)
        End Try
    End Sub

    Private Sub tabPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabpage.Click
        '機能：タブページクリック
        Try
            ' Tab 0 is the column-mapping page. On any other tab the preview list is built and
            ' both toolbar actions are disabled, so nothing is imported or deleted from the
            ' preview.
            If tabpage.SelectedIndex = 0 Then
                Call syDelSet()
                ' Import is re-enabled only when txtCsv holds a path, which cmdImp_Click stores
                ' only after the file passed its checks.
                If txtCsv.Text <> Nothing Then toolStripItemUpd.Enabled = True Else toolStripItemUpd.Enabled = False
            Else
                toolStripItemUpd.Enabled = False
                toolStripItemDel.Enabled = False
                ' csvDataDisp rethrows its exceptions, which reach the Catch below.
                If Not csvDataDisp() Then
                    Call errProc("frmImportFS30-tabPage_Click", "csvデータ表示に失敗しました")
                End If
            End If
        Catch ex As Exception
            Call errProc("frmImportFS30-tabPage_Click", ex.ToString)
        End Try
    End Sub

    Private Sub cmdImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImp.Click
        '機能：csvデータ選択処理を行う
        Dim pathName As String = Nothing
        Dim recs() As String = New String() {}
        Dim retStr As String = Nothing
        Try
            ' GetPathName returns Nothing when the dialog is cancelled, which leaves the form
            ' unchanged.
            pathName = GetPathName()
            If pathName <> Nothing Then
                If File.Exists(pathName) Then
                    '選択されたcsvデータの読込に失敗した場合処理を抜ける
                    If Not csvDataSet(pathName, recs) Then Exit Sub
                    'csvファイル項目数をチェック
                    If csvErrCheck(pathName) = Nothing Then
                        ' fs30Disp fills the nine combos from recs and returns Nothing on success,
                        ' or the message of the first combo that failed. The path is stored and
                        ' import enabled only after that succeeds.
                        retStr = fs30Disp(recs)
                        If retStr = Nothing Then
                            txtCsv.Text = pathName
                            ' Static keeps one ToolTip per form instance across calls, so choosing
                            ' another file replaces the tip text instead of creating a new ToolTip
                            ' each time.
                            Static ToolTip1 As New System.Windows.Forms.ToolTip
                            ToolTip1.SetToolTip(txtCsv, pathName)
                            toolStripItemUpd.Enabled = True
                        Else
                            Call errProc("frmImportFS30-cmdImp_Click", retStr)
                        End If
                    Else
                        ' Any non-Nothing result from csvErrCheck rejects the file without
                        ' touching the combos or txtCsv.
                        MsgBox("「" & pathName & "」" & vbNewLine & "のファイル構造が不正です、csvファイルを開いて確認して下さい。", MsgBoxStyle.Exclamation + _
                                        MsgBoxStyle.OkOnly, "商品インポート処理")
                    End If
                End If
            End If
        Catch ex As Exception
            Call errProc("frmImportFS30-cmdImp_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 商品9項目のコンボボックスにcsvの見出しを入れる(「--」は取り込まない項目)
    ''' </summary>
    Private Function fs30Disp(ByRef csvArray() As String) As String
        ' Returns Nothing when all nine combos are set. The order of the checks decides which
        ' message comes back when several fail.
        Dim retStr As String = Nothing
        Try
            ' The code and name combos get Nothing instead of "--", so they have no skip option.
            ' The other seven can be set to "--" and then take csvVal's default.
            If Not cmbSet(cmbSyCode, csvArray, Nothing) Then Return "商品コードセットエラー"
            If Not cmbSet(cmbBun, csvArray, "--") Then Return "分類コードセットエラー"
            If Not cmbSet(cmbSyName, csvArray, Nothing) Then Return "商品名セットエラー"
            If Not cmbSet(cmbKana, csvArray, "--") Then Return "フリガナセットエラー"
            If Not cmbSet(cmbKikaku, csvArray, "--") Then Return "規格セットエラー"
            If Not cmbSet(cmbTani, csvArray, "--") Then Return "単位セットエラー"
            If Not cmbSet(cmbUriTan, csvArray, "--") Then Return "売上単価セットエラー"
            If Not cmbSet(cmbShiTan, csvArray, "--") Then Return "仕入単価セットエラー"
            If Not cmbSet(cmbZei, csvArray, "--") Then Return "課税区分セットエラー"
        Catch ex As Exception
            Throw
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' csvのi行目、コンボボックスで選んだ列の値(「--」は既定値)
    ''' </summary>
    Private Function csvVal(ByVal i As Long, ByRef csvArray(,) As String, ByVal cmbName As ComboBox, ByVal defVal As String) As String
        ' A mapped column is read at SelectedIndex - 1, e.g. SelectedIndex 3 reads column 2 of row
        ' i. The code and name combos are read at SelectedIndex without this shift wherever they
        ' are used.
        If cmbName.Text = "--" Then Return defVal
        Return csvArray(i, cmbName.SelectedIndex - 1)
    End Function

    ''' <summary>
    ''' インサートSQLを作成する(項目は商品設定frmMT30の登録と同じ)
    ''' </summary>
    Private Function insSQL(ByVal i As Long, ByRef csvArray(,) As String) As String
        Dim retStr As String = Nothing
        Dim tanka As String = Nothing
        Try
            ' Builds one complete 13-column INSERT ending in ";", so toolstripUpd_Click can join
            ' the statements for many rows and send them in a single exeSQL call.
            retStr = "insert into FS30(FS30010,FS30020,FS30030,FS30040,FS30050,FS30060,"
            retStr &= "FS30070,FS30080,FS30090,FS30100,FS30110,FS30120,FS30130) values ("
            ' The product code is trimmed here, in the duplicate check and in csvDataDisp's
            ' lookup, so the value that is stored is the same one that is compared.
            retStr &= "'" & sqlQuote(Trim(csvArray(i, cmbSyCode.SelectedIndex))) & "',"
            ' The class code is cut to its first three characters and then trimmed, e.g. "AB12"
            ' becomes "AB1". An unmapped class gives " ", which trims to empty before spaceSet
            ' receives it.
            retStr &= "'" & sqlQuote(spaceSet(Trim(Strings.Left(csvVal(i, csvArray, cmbBun, " "), 3)))) & "',"
            retStr &= "'" & sqlQuote(spaceSet(csvArray(i, cmbSyName.SelectedIndex))) & "',"
            ' StrConv turns hiragana in the reading into katakana before it is stored.
            retStr &= "'" & sqlQuote(spaceSet(StrConv(csvVal(i, csvArray, cmbKana, " "), VbStrConv.Katakana))) & "',"
            retStr &= "'" & sqlQuote(spaceSet(csvVal(i, csvArray, cmbKikaku, " "))) & "',"
            retStr &= "'" & sqlQuote(spaceSet(csvVal(i, csvArray, cmbTani, " "))) & "',"
            '売上単価・仕入単価(数値以外は0)
            tanka = csvVal(i, csvArray, cmbUriTan, "0")
            ' Non-numeric price text is stored as 0, e.g. "abc" gives 0 and "120" gives 120. An
            ' unmapped column defaults to "0".
            If IsNumeric(tanka) Then retStr &= CSng(tanka) & "," Else retStr &= 0 & ","
            tanka = csvVal(i, csvArray, cmbShiTan, "0")
            If IsNumeric(tanka) Then retStr &= CSng(tanka) & "," Else retStr &= 0 & ","
            ' The FS30100 value is written as 0 for every imported row.
            retStr &= 0 & ","
            ' zSet returns "1" to "4" or a single space, so its result needs no quote escaping.
            retStr &= "'" & zSet(csvVal(i, csvArray, cmbZei, " ")) & "',"
            retStr &= "' ',"        '棚番
            retStr &= "'1',"        '在庫管理「有」
            retStr &= "' ');"
        Catch ex As Exception
            Throw
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' 課税区分(名称又はコード)をコードにする、該当なしは空白
    ''' </summary>
    Private Function zSet(ByVal zData As String) As String
        ' Each name's code is its position plus one: 外税 1, 内税 2, 軽減 3, 非課税 4.
        Dim zeiArray() As String = New String() {"外税", "内税", "軽減", "非課税"}
        Dim i As Integer = 0
        Try
            For i = LBound(zeiArray) To UBound(zeiArray)
                ' Either the name or the code is accepted after trimming, e.g. " 内税 " and "2" both
                ' return "2", while "5" or an empty field falls through to " ".
                If zeiArray(i) = Trim(zData) Or CStr(i + 1) = Trim(zData) Then Return CStr(i + 1)
            Next
            Return " "
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Doubling each single quote keeps the value inside its SQL literal, e.g. ab'c becomes ab''c.
    ''' </summary>
    Private Function sqlQuote(ByVal value As String) As String
        'SQL文字列リテラル用に単一引用符をエスケープする
        Return Replace(value, "'", "''")
    End Function

    Private Function GetPathName() As String
        '機能：csvデータを選択する
        Dim pathName As String = Nothing
        Dim csvOpen As New OpenFileDialog()
        Try
            With csvOpen
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                .Filter = "CSVファイル(*.CSV;*.csv)|*.csv"
                .Title = "商品インポートファイルを選択して下さい"
                .RestoreDirectory = True
                ' CheckFileExists makes the dialog refuse names of missing files. The function
                ' returns Nothing when the user cancels.
                .CheckFileExists = True
                .CheckPathExists = True
            End With
            If csvOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                pathName = csvOpen.FileName
            End If
        Catch ex As Exception
            Throw
        End Try
        Return pathName
    End Function

    ''' <summary>
    ''' インポート:確認画面(frmImpConfirm)で割当てと一件目の値を確かめ、未登録の商品コードだけを一括登録する
    ''' </summary>
    Private Sub toolstripUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' csvArray is indexed by row, then column. csvDataGet fills it from the file in txtCsv and
        ' drops the first line when chkSkip is checked.
        Dim csvArray(,) As String = New String(-1, -1) {}
        Dim i As Long = 0
        Dim sqlCnt As Long = 0
        Dim sqlstr As String = Nothing
        Dim rstr As String = Nothing
        Try
            ' If the file cannot be read, the import stops before the confirmation form appears.
            If Not csvDataGet(txtCsv.Text, chkSkip.Checked, csvArray) Then Exit Sub
            With frmImpConfirm
                .Text = "商品インポート"
                .lbMsg.Text = "下記内容でインポートを開始します"
                If chkSkip.Checked = True Then
                    .lbSkip.Text = "【一行目を見出しとしてスキップする】"
                Else
                    .lbSkip.Text = "【一行目を見出しとしてスキップしない】"
                End If
                ' The confirmation shows only row 0, the first data row after any skipped header.
                ' Unmapped columns show "--" rather than the defaults insSQL would write.
                .lbName1.Text = Label1.Text : .txtVal1.Text = csvArray(0, cmbSyCode.SelectedIndex)
                .lbName2.Text = Label2.Text : .txtVal2.Text = csvVal(0, csvArray, cmbBun, "--")
                .lbName3.Text = Label3.Text : .txtVal3.Text = csvArray(0, cmbSyName.SelectedIndex)
                .lbName4.Text = Label7.Text : .txtVal4.Text = csvVal(0, csvArray, cmbKana, "--")
                .lbName5.Text = Label4.Text : .txtVal5.Text = csvVal(0, csvArray, cmbKikaku, "--")
                .lbName6.Text = Label5.Text : .txtVal6.Text = csvVal(0, csvArray, cmbTani, "--")
                .lbName7.Text = Label6.Text : .txtVal7.Text = csvVal(0, csvArray, cmbUriTan, "--")
                .lbName8.Text = Label9.Text : .txtVal8.Text = csvVal(0, csvArray, cmbShiTan, "--")
                .lbName9.Text = Label8.Text : .txtVal9.Text = csvVal(0, csvArray, cmbZei, "--")
                ' Any result other than OK cancels before the database is touched.
                If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            End With
            Me.Cursor = Cursors.WaitCursor
            For i = LBound(csvArray) To UBound(csvArray)
                '２重登録チェック
                sqlstr = "select * from FS30 where FS30010 = '" & sqlQuote(Trim(csvArray(i, cmbSyCode.SelectedIndex))) & "'"
                If Not FETCHCLS.existCheck(sqlstr) Then
                    'インサートSQL文準備
                    rstr = rstr & insSQL(i, csvArray)
                    sqlCnt = sqlCnt + 1
                End If
                MellaVex.ToolStripStatusLabelOp.Text = "インサートSQLを作成中です…" & "(" & sqlCnt & "件)"
                ' DoEvents lets the status label repaint during a long loop.
                System.Windows.Forms.Application.DoEvents()
            Next
            MellaVex.ToolStripStatusLabelOp.Text = "インサートSQLを実行中です…"
            If Not FETCHCLS.exeSQL(rstr, Nothing, Nothing) Then
                Call errProc("frmImportFS30-toolstripUpd_Click", "商品インポートに失敗しました。")
            End If
            MellaVex.ToolStripStatusLabelOp.Text = Nothing
            Me.Cursor = Cursors.Default
            '再セット
            syDelSet()
            MsgBox("商品データインポート完了しました。", MsgBoxStyle.Information, "商品インポート処理")
        Catch ex As Exception
            Call errProc("frmImportFS30-toolstripUpd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 商品データ一括削除
    ''' </summary>
    Private Sub toolstripDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim retSt As String = Nothing
        Try
            ' The MsgBoxResult is held as text and compared with MsgBoxResult.Yes through implicit
            ' conversion.
            retSt = MsgBox("商品全件削除を実行します、よろしいですか", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "商品インポート")
            If retSt = MsgBoxResult.Yes Then
                ' Deletes every FS30 row without a condition. The button is enabled only when
                ' syDelSet finds FS50 and FZ60 empty.
                If FETCHCLS.exeSQL("delete from FS30", Nothing, Nothing) Then
                    MsgBox("商品削除を実行しました", MsgBoxStyle.Information, "商品インポート")
                    ' Rechecks the delete button so it turns off now that FS30 is empty.
                    Call syDelSet()
                Else
                    Call errProc("frmImportFS30-toolstripDel_Click", "データ一括削除に失敗しました")
                End If
            End If
        Catch ex As Exception
            Call errProc("frmImportFS30-toolstripDel_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '機能：閉じる
        Try
            Me.Close()
        Catch ex As Exception
            Call errProc("frmImportFS30-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' csvデータを表示する(登録済みの商品は登録内容と「済」、未登録はcsvの値と「未」)
    ''' </summary>
    Private Function csvDataDisp() As Boolean
        Dim csvArray(,) As String = New String(-1, -1) {}
        Dim i, iX As Long
        Dim FS30Array As New ArrayList
        Dim KEYS As New ArrayList
        Dim FS30FlagCnt As Long = 0
        Dim itemx As ListViewItem
        Try
            With dataView
                ' Columns are cleared and rebuilt on every call, so returning to the preview tab
                ' repeatedly does not stack duplicate columns.
                .Columns.Clear()
                .Width = 705
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .FullRowSelect = True
                .GridLines = True
                .Columns.Add("商品コード", 90, HorizontalAlignment.Left)
                .Columns.Add("分類", 40, HorizontalAlignment.Left)
                .Columns.Add("商品名", 150, HorizontalAlignment.Left)
                .Columns.Add("フリガナ", 100, HorizontalAlignment.Left)
                .Columns.Add("規格", 80, HorizontalAlignment.Left)
                .Columns.Add("単位", 40, HorizontalAlignment.Left)
                .Columns.Add("売上単価", 70, HorizontalAlignment.Right)
                .Columns.Add("仕入単価", 70, HorizontalAlignment.Right)
                .Columns.Add("状", 30, HorizontalAlignment.Center)
            End With
            ' With no file chosen it returns True after the message, so tabPage_Click reports no
            ' error.
            If txtCsv.Text = Nothing Then
                MsgBox("csvデータが未選択です", MsgBoxStyle.Exclamation, "商品インポート")
                Return True
            End If
            If FETCHCLS.fetchFS30("select * from FS30 order by FS30010", FS30Array) Then
                For iX = 0 To FS30Array.Count - 1
                    ' KEYS receives the codes in the same order as FS30Array, so an IndexOf hit in
                    ' KEYS is also the index of that product's record.
                    KEYS.Add(FS30Array(iX).FS30010R)
                Next
            End If
            If csvDataGet(txtCsv.Text, chkSkip.Checked, csvArray) Then
                Me.Cursor = Cursors.WaitCursor
                With dataView
                    .Items.Clear()
                    ' BeginUpdate and EndUpdate bracket the loop, so the list is not redrawn for
                    ' each added item.
                    .BeginUpdate()
                    For i = LBound(csvArray) To UBound(csvArray)
                        itemx = New ListViewItem
                        itemx.Text = csvArray(i, cmbSyCode.SelectedIndex)
                        ' The CSV code is trimmed before the lookup. For example, " A01" matches a
                        ' stored "A01", so the row shows the stored values with 済; a miss shows
                        ' the CSV values with 未.
                        FS30FlagCnt = KEYS.IndexOf(Trim(csvArray(i, cmbSyCode.SelectedIndex)))
                        If FS30FlagCnt = (-1) Then
                            itemx.SubItems.Add(csvVal(i, csvArray, cmbBun, " "))
                            itemx.SubItems.Add(csvArray(i, cmbSyName.SelectedIndex))
                            itemx.SubItems.Add(csvVal(i, csvArray, cmbKana, " "))
                            itemx.SubItems.Add(csvVal(i, csvArray, cmbKikaku, " "))
                            itemx.SubItems.Add(csvVal(i, csvArray, cmbTani, " "))
                            itemx.SubItems.Add(csvVal(i, csvArray, cmbUriTan, " "))
                            itemx.SubItems.Add(csvVal(i, csvArray, cmbShiTan, " "))
                            itemx.SubItems.Add("未")
                        Else
                            itemx.SubItems.Add(FS30Array(FS30FlagCnt).FS30020R)
                            itemx.SubItems.Add(FS30Array(FS30FlagCnt).FS30030R)
                            itemx.SubItems.Add(FS30Array(FS30FlagCnt).FS30040R)
                            itemx.SubItems.Add(FS30Array(FS30FlagCnt).FS30050R)
                            itemx.SubItems.Add(FS30Array(FS30FlagCnt).FS30060R)
                            itemx.SubItems.Add(CStr(FS30Array(FS30FlagCnt).FS30070R))
                            itemx.SubItems.Add(CStr(FS30Array(FS30FlagCnt).FS30080R))
                            itemx.SubItems.Add("済")
                        End If
                        .Items.Add(itemx)
                        System.Windows.Forms.Application.DoEvents()
                    Next
                    .EndUpdate()
                    Me.Cursor = Cursors.Default
                End With
            Else
                MsgBox("表示商品データがありません", MsgBoxStyle.Information, "商品データインポート")
            End If
            ' Returns True whether or not rows were shown. Failures leave only through the rethrow
            ' below.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 削除ボタンは商品が登録済みで、伝票・棚卸データが無い時だけ有効にする
    ''' </summary>
    Private Sub syDelSet()
        Try
            ' Delete is disabled when FS30 is empty, and also while FS50 or FZ60 holds any row.
            ' For example, stored products plus one FS50 row still leave it disabled.
            If Not FETCHCLS.existCheck("select * from FS30") Then
                toolStripItemDel.Enabled = False
            Else
                toolStripItemDel.Enabled = Not (FETCHCLS.existCheck("select * from FS50") Or FETCHCLS.existCheck("select * from FZ60"))
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)
        Try
            With toolStripItemUpd
                .Text = "インポート(&I)"
                ' Icons load from the icons folder under the application path. A missing file
                ' makes New Bitmap throw, and errProc reports it, so the remaining items and
                ' handlers are not added.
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
            ' The toolbar Click subs have no Handles clause, so these AddHandler calls are what
            ' make the import, delete and close buttons act.
            AddHandler toolStripItemDel.Click, New _
                  System.EventHandler(AddressOf toolstripDel_Click)
            AddHandler toolStripItemEnd.Click, New _
                  System.EventHandler(AddressOf toolstripEnd_Click)
        Catch ex As Exception
            ' Errors are reported here rather than rethrown, so Load goes on to disable import and
            ' run syDelSet.
            Call errProc("frmImportFS30-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

End Class
