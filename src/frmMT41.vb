''' <summary>
''' Maintains each staff member's sales and gross-profit targets: one FS41 row holding code and
''' name, plus FS411 rows holding one target pair per month. The first tab edits records in a
''' register, modify or delete mode. That mode's Click handler runs initClr, which resets the
''' inputs, then listDisp, which fills kenlist, then txtLock, which locks or unlocks tancode;
''' picking a list entry loads the record through dataDisp. The Update toolbar button validates with
''' dataCheck and then runs insSQL, updSQL or delSQL, each of which hands tanArray to
''' FETCHCLS.exeSQL. The other tab shows a per-staff summary built by viewDisp, opens a read-only
''' monthly breakdown on double-click, and can write the whole table to Excel through sheetPrint.
''' </summary>
Public Class frmMT41
    ''' <summary>
    ''' Staff rows cached from FS41. listDisp queries only while this holds no items, so the list
    ''' reuses the same rows on later mode switches; insSQL, updSQL and delSQL also pass it to
    ''' FETCHCLS.exeSQL.
    ''' </summary>
    Dim tanArray As New ArrayList '担当者Array
    ''' <summary>
    ''' Created in code rather than in the designer and added by toolStripMenuSet; Page_Click
    ''' enables it only while the first tab is selected.
    ''' </summary>
    Dim toolStripItemUpd As New ToolStripButton
    ''' <summary>
    ''' Holds the print and preview items. Page_Click disables it on the first tab, and on other
    ''' tabs enables it only when viewDisp rebuilds the summary successfully.
    ''' </summary>
    Dim toolStripDropDownPrint As New ToolStripDropDownButton
    ''' <summary>
    ''' Runs sheetPrint with previewFlag False after a Yes/No confirmation.
    ''' </summary>
    Dim toolStripItemPrint As New ToolStripMenuItem
    ''' <summary>
    ''' Runs sheetPrint with previewFlag True, so Excel also opens its print preview.
    ''' </summary>
    Dim toolStripItemPrintPreView As New ToolStripMenuItem
    ''' <summary>
    ''' Closes the form by disposing it; no save prompt is shown.
    ''' </summary>
    Dim toolStripItemEnd As New ToolStripButton

    '----------------------------------------------
    '機能:ﾌｫｰﾑﾛｰﾄﾞ
    '引数:なし
    '戻値:なし
    '----------------------------------------------
    Private Sub frmMT41_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The toolbar and focus wiring run first so the buttons exist even if the list view or
        ' field reset that follow fail; any exception is reported and Load ends with the form
        ' still shown.
        Try
            'フォームメイン処理
            'フォームサイズ固定 
            FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            'ToolStrip登録処理
            toolStripMenuSet(ToolStrip)

            'テキストボックスへのイベント追加
            Dim tbp As TabPage
            ' Only direct children of each tab page are visited, so text boxes held inside a
            ' container such as mokGp are not reached here; initClr wires the muri and mara boxes
            ' itself.
            For Each tbp In Page.TabPages
                'TabControlが管理下にある各コントロールを列挙しテキストの有無を判断
                For Each controls As Object In tbp.Controls
                    If TypeOf controls Is System.Windows.Forms.TextBox Then
                        ' On focus, the handler recomputes both yearly totals and selects the
                        ' whole text, so typing replaces the old amount.
                        AddHandler DirectCast(controls, TextBox).GotFocus, AddressOf Me.TextBox_GotFocus
                        ' An empty ContextMenuStrip replaces the TextBox's built-in cut/copy/paste
                        ' menu, so right-clicking shows nothing.
                        DirectCast(controls, TextBox).ContextMenuStrip = New ContextMenuStrip
                    End If
                Next
            Next
            '印刷ビュー設定
            If Me.viewInit = True Then

                '初期化処理
                If Me.initClr = True Then
                    ' Starts the form in register mode after the inputs have been zeroed.
                    opent.Checked = True
                Else        'if-else-end if [初期化処理]
                    Call COMMONMDL.errProc("frmMT41_Load", "初期設定に失敗しました。")
                    Exit Sub
                End If      'if-else-end if [初期化処理]

            Else
                Call COMMONMDL.errProc("frmMT41_Load", "印刷ビュー設定に失敗しました。")
                Exit Sub
            End If

        Catch ex As Exception
            Call COMMONMDL.errProc("frmMT41_Load", ex.ToString)
            Exit Sub
        End Try
    End Sub     'Sub-frmMT41_Load

    '----------------------------------------------
    '機能:作成・閲覧タブクリックイベント
    '引数:なし
    '戻値:なし
    '----------------------------------------------
    Private Sub Page_Click(sender As Object, e As EventArgs) Handles Page.Click
        ' Tab 0 is the edit page, where only Update makes sense; any other index is treated as the
        ' summary page, which is queried again from the database on every click.
        Try
            'タブセレクトイベント
            If Page.SelectedIndex = 0 Then
                'データの有無のチェック
                toolStripItemUpd.Enabled = True         '更新
                toolStripDropDownPrint.Enabled = False
            Else
                'データの有無のチェック
                toolStripDropDownPrint.Enabled = Me.viewDisp
                toolStripItemUpd.Enabled = False
            End If
        Catch ex As Exception
            Call COMMONMDL.errProc("frmMT41-Page_Click", ex.ToString)
        End Try
    End Sub


    '----------------------------------------------
    '機能:更新処理選択、登録クリックイベント
    '引数:なし
    '戻値:なし
    '----------------------------------------------
    Private Sub opent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opent.Click
        ' Register mode: initClr zeroes the inputs, listDisp clears kenlist because there is
        ' nothing to pick, and txtLock leaves tancode editable because neither opsyu nor opdel is
        ' checked.
        Try
            'フォーム部分のクリア
            If Me.initClr Then
                'リスト表示
                If Me.listDisp Then
                    'ロック
                    If Me.txtLock = True Then
                        ' Focus goes to the code box only in register mode, where a new code has
                        ' to be typed.
                        tancode.Focus()     '初期フォーカス
                    Else    'if-else-end if [テキストロック]
                        Call COMMONMDL.errProc("frmMT41-opent_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
                    End If  'if-else-end if [テキストロック]
                Else    'if-else-end if [リスト出力]
                    Call COMMONMDL.errProc("frmMT41-opent_Click", "ﾘｽﾄ表示に失敗しました。")
                    Exit Sub
                End If  'if-else-end if [リスト出力]
            Else    'if-else-end if [初期化処理]
                Call COMMONMDL.errProc("frmMT41-opnet_Click", "初期化に失敗しました。")
                Exit Sub
            End If  'if-else-end if [初期化処理]
        Catch ex As Exception
            Call COMMONMDL.errProc("frmMT41-opent_Click", ex.ToString)
        End Try
    End Sub     'End-Sub [登録ラジオボタン選択時ｲﾍﾞﾝﾄ]

    '----------------------------------------------
    '機能:更新処理選択、更新押下イベント
    '引数:なし
    '戻値:なし
    '----------------------------------------------
    Private Sub opsyu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opsyu.Click
        ' Modify mode runs the same chain as register mode, but listDisp fills kenlist with every
        ' cached staff member and txtLock makes tancode read-only, so the key can only come from a
        ' list pick.
        Try
            '初期処理
            If Me.initClr = True Then
                'リスト表示
                If Me.listDisp = True Then
                    'ロック
                    If Me.txtLock = True Then
                    Else    'if-else-end if [テキストロック]
                        Call COMMONMDL.errProc("frmMT41-opsyu_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
                    End If  'if-else-end if [テキストロック]
                Else    'if-else-end if [リスト出力]
                    Call COMMONMDL.errProc("frmMT41-opsyu_Click", "ﾘｽﾄ表示に失敗しました。")
                End If  'if-else-end if [リスト出力]
            Else    'if-else-end if [初期化処理]
                Call COMMONMDL.errProc("frmMT41-opsyu_Click", "初期化に失敗しました。")
                Exit Sub
            End If  'if-else-end if [初期化処理]
        Catch ex As Exception
            Call COMMONMDL.errProc("frmMT41-opsyu_Click", ex.ToString)
        End Try
    End Sub     'End-Sub [修正ラジオボタン選択時ｲﾍﾞﾝﾄ]

    '----------------------------------------------
    '機能:削除選択時クリックイベント
    '引数:なし
    '戻値:なし
    '----------------------------------------------
    Private Sub opdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opdel.Click
        ' Delete mode follows the same steps as modify mode: full list, read-only code box.
        ' dataCheck later checks only the code and its FT10 use.
        Try
            '初期処理
            If Me.initClr = True Then
                'リスト表示
                If Me.listDisp = True Then
                    'ロック
                    If Me.txtLock = True Then
                    Else    'if-else-end if [テキストロック]
                        Call COMMONMDL.errProc("frmMT41-opdel_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
                    End If  'if-else-end if [テキストロック]
                Else    'if-else-end if [リスト出力]
                    Call COMMONMDL.errProc("frmMT41-opdel_Click", "ﾘｽﾄ表示に失敗しました。")
                End If  'if-else-end if [リスト出力]
            Else    'if-else-end if [初期化処理]
                Call COMMONMDL.errProc("frmMT41-opdel_Click", "初期化に失敗しました。")
                Exit Sub
            End If  'if-else-end if [初期化処理]
        Catch ex As Exception
            Call COMMONMDL.errProc("frmMT41-opdel_Click", ex.ToString)
        End Try
    End Sub     'End-Sub [削除ラジオボタン選択時ｲﾍﾞﾝﾄ]

    '----------------------------------------------
    '機能:ﾘｽﾄボックス選択処理
    '引数:ｿｰｽ,e
    '戻値:なし
    '----------------------------------------------
    Private Sub kenlist_SelectedIndexChanged(ByVal sender As Object, ByVal _
            e As EventArgs) Handles kenlist.SelectedIndexChanged

        ' SelectedIndexChanged can also fire with nothing selected, for example while listDisp
        ' clears the items, so loading happens only when an entry is actually selected.
        Try
            'ｱｲﾃﾑ選択時処理
            If kenlist.SelectedIndices.Count > 0 Then
                'ﾃﾞｰﾀの呼出
                If Not Me.dataDisp(kenlist.Text) Then
                    ' kenlist.Text is the whole "code name" line built by listDisp; dataDisp uses
                    ' only its first three characters as the key.
                    Call COMMONMDL.errProc("frmMT41-kenlist_SelectedIndexChanged", "選択ﾃﾞｰﾀ表示に失敗しました。")
                    Exit Sub
                End If

            End If  'if-end if 
        Catch ex As Exception
            Call COMMONMDL.errProc("frmMT41-kenlist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a modal, read-only breakdown of one staff member's monthly targets from the summary
    ''' list.
    ''' </summary>
    Private Sub printView_DoubleClick(sender As Object, e As EventArgs) Handles printView.DoubleClick
        Dim lstVwIte As New ListViewItem
        Try
            '選択した担当者(合計行以外)の目標を表示
            If printView.SelectedItems.Count > 0 Then
                lstVwIte = printView.SelectedItems(0)
                ' The total row added by viewDisp has empty Text, so double-clicking it does
                ' nothing.
                If lstVwIte.Text <> "" Then
                    ' frmMokuDisp fills the controls of the default frmMT41Moku instance before it
                    ' is shown, and returns True unless an exception is thrown.
                    If frmMokuDisp(lstVwIte.Text) Then
                        frmMT41Moku.ShowDialog()
                    End If
                End If
            End If
        Catch ex As Exception
            Call COMMONMDL.errProc("frmMT41-printView_DoubleClick", ex.ToString)
        End Try
    End Sub

    '----------------------------------------------
    '機能:フォームクリア処理
    '引数:なし
    '戻値:なし
    '----------------------------------------------
    Private Function initClr() As Boolean
        ' Returns the edit area to a blank state: code and name empty, every monthly target and
        ' both totals at 0, and month labels refreshed from COMMONMDL.monthSet. It returns True on
        ' every path that does not throw; exceptions go to the caller's Catch.
        Dim myCnt As Integer = 0
        Dim monthName(11) As String
        Try

            Me.tancode.Text = Nothing
            Me.tanname.Text = Nothing
            '月別目標金額のクリア処理
            For myCnt = 1 To 12
                'ｲﾍﾞﾝﾄ追加
                RemoveHandler Me.mokGp.Controls("muri" & myCnt).GotFocus, AddressOf Me.TextBox_GotFocus
                ' Removing before adding keeps one handler per box however often initClr runs;
                ' RemoveHandler does nothing when that handler is not attached.
                RemoveHandler Me.mokGp.Controls("mara" & myCnt).GotFocus, AddressOf Me.TextBox_GotFocus
                AddHandler Me.mokGp.Controls("muri" & myCnt).GotFocus, AddressOf Me.TextBox_GotFocus
                AddHandler Me.mokGp.Controls("mara" & myCnt).GotFocus, AddressOf Me.TextBox_GotFocus
                ' Only boxes that have no menu yet get the empty one, so any menu already assigned
                ' stays in place.
                If DirectCast(Me.mokGp.Controls("muri" & myCnt), TextBox).ContextMenuStrip Is Nothing Then DirectCast(Me.mokGp.Controls("muri" & myCnt), TextBox).ContextMenuStrip = New ContextMenuStrip
                If DirectCast(Me.mokGp.Controls("mara" & myCnt), TextBox).ContextMenuStrip Is Nothing Then DirectCast(Me.mokGp.Controls("mara" & myCnt), TextBox).ContextMenuStrip = New ContextMenuStrip
            Next

            '月設定
            If COMMONMDL.monthSet(monthName) Then
                ' monthSet fills indexes 0 to 11 while the box names run from 1 to 12, hence the
                ' +1: monthName(0) goes into txtm1, muri1 and mara1.
                For myCnt = LBound(monthName) To UBound(monthName)
                    DirectCast(Me.mokGp.Controls("txtm" & myCnt + 1), TextBox).Enabled = True
                    ' The month label boxes stay enabled but are skipped by Tab, so keyboard entry
                    ' moves between the amount boxes only.
                    DirectCast(Me.mokGp.Controls("txtm" & myCnt + 1), TextBox).TabStop = False
                    ' These labels are later saved as FS411's month value by insSQL, so the month
                    ' text written here is what dataDisp and viewDisp match against.
                    DirectCast(Me.mokGp.Controls("txtm" & myCnt + 1), TextBox).Text = monthName(myCnt)
                    ' The integer 0 is converted to the text "0", a value that passes dataCheck's
                    ' IsNumeric test.
                    DirectCast(Me.mokGp.Controls("muri" & myCnt + 1), TextBox).Text = 0
                    DirectCast(Me.mokGp.Controls("mara" & myCnt + 1), TextBox).Text = 0
                Next

                '売上・粗利計処理
                DirectCast(Me.mokGp.Controls("uriKei"), TextBox).Text = 0
                ' The totals are reset directly here because TextBox_GotFocus only recomputes them
                ' when a box gains focus.
                DirectCast(Me.mokGp.Controls("araKei"), TextBox).Text = 0
            Else
                ' When the months cannot be obtained, the error is reported but the function still
                ' returns True, and the month boxes keep their previous contents.
                Call COMMONMDL.errProc("frmMT41-initClr", "事業月取得に失敗しました。")
            End If

            '初期化処理
            tancode.Focus()
            Return True
        Catch ex As Exception
            ' Throw with no operand rethrows the same exception, so the caller's errProc message
            ' keeps the original stack trace.
            Throw
        End Try     'End Try [エラー処理]
    End Function

    '----------------------------------------------
    '機能:テキストボックスにフォーカスがあたった時のイベント
    '引数:ｿｰｽ,e
    '戻値:なし
    '----------------------------------------------
    Private Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Shared focus handler for every text box: it sums the twelve monthly amounts into uriKei
        ' and araKei, then selects the focused box's text.
        Dim myCnt As Integer = 0    'ｶｳﾝﾄ
        Dim lngUri As Long = 0      '売上
        Dim lngAra As Long = 0      '粗利
        ' TryCast yields Nothing when the sender is not a TextBox; the With block then throws, and
        ' that exception is reported below.
        Dim txt As TextBox = TryCast(sender, TextBox)

        Try
            '月別目標の合計
            For myCnt = 1 To 12
                ' CDbl accepts grouped text such as "1,000". For example, muri1 "1,000", muri2
                ' "2,500" and the rest "0" give lngUri 3500, shown as "3,500". Text that is not
                ' numeric throws, so the totals stay as they were and the error is reported.
                lngUri = lngUri + CDbl(Me.mokGp.Controls("muri" & myCnt).Text)
                lngAra = lngAra + CDbl(Me.mokGp.Controls("mara" & myCnt).Text)
            Next
            Me.uriKei.Text = Format(lngUri, "#,##0")
            Me.araKei.Text = Format(lngAra, "#,##0")

            ' Selecting from position 0 over the full length highlights the whole value.
            With txt
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
            End With
        Catch ex As Exception
            Call COMMONMDL.errProc("frmMT41-TextBox_GotFocus", ex.ToString)
        End Try
    End Sub

    '----------------------------------------------
    '機能:処理モードに合わせた、リスト出力処理
    '引数:なし
    '戻値:なし
    '----------------------------------------------
    Private Function listDisp() As Boolean
        ' Fills kenlist to match the checked mode: empty in register mode, every cached staff
        ' member otherwise. It returns True or rethrows.
        Dim myCnt As Integer = 0    'カウント
        Dim strSQL As String = Nothing


        Try
            '担当者情報の取得
            If tanArray.Count = 0 Then
                ' FS41 is read only while the cache is empty, ordered by code. The fetch result is
                ' not checked, so after a failed fetch the list simply shows nothing.
                strSQL = "select * from FS41 order by FS41010"
                If FETCHCLS.fetchFS41(strSQL, tanArray) = False Then
                End If
            End If

            '登録処理選択時
            If opent.Checked = True Then
                'ﾘｽﾄのｸﾘｱ
                kenlist.Items.Clear()

                '目標関係空白処理
                For myCnt = 1 To 12
                    ' Register mode also resets every monthly amount to 0, but leaves the month
                    ' labels and yearly totals untouched.
                    DirectCast(mokGp.Controls("muri" & myCnt), TextBox).Text = 0
                    DirectCast(mokGp.Controls("mara" & myCnt), TextBox).Text = 0
                Next
                'その他処理選択時
            Else

                '取得データの有無
                If tanArray.Count = 0 Then
                    ' With no cached staff, the list is cleared and stays empty in modify and
                    ' delete modes.
                    kenlist.Items.Clear()
                Else        'if-else-end if [データ有無]
                    With kenlist
                        'ﾘｽﾄのｸﾘｱ
                        .Items.Clear()

                        '出力ﾛｼﾞｯｸ
                        For myCnt = 0 To tanArray.Count - 1
                            ' Each entry is the code padded to three characters, a space, then the
                            ' name; code "12" with name "Sato" gives "12  Sato". dataDisp and the
                            ' delete check depend on the code occupying the first three
                            ' characters.
                            .Items.Add((String.Format(tanArray(myCnt).FS41010R.PadRight(3)) & " ") & _
                                       tanArray(myCnt).FS41030R)
                        Next
                    End With    'with-end with [リスト出力]
                End If      '"if-else-end if [データ有無]"

            End If  'if-end if [処理選択] 

            ' Reached on every path that does not throw.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------
    '機能:ｱｲﾃﾑ選択処理
    '引数:String
    '戻値:ﾌﾗｸﾞ
    '----------------------------------------------
    Private Function dataDisp(ByVal listData As String) As Boolean
        ' Receives the FS41 rows for the selected code.
        Dim tanCSV As New ArrayList '出力CSV用
        Dim myKai As Integer = 0    'カウント[開]
        Dim myCnt As Integer = 0    'カウント[オール]
        Dim kakMoku As New ArrayList '目標データ
        Dim strSQL As String = Nothing  'SQL文文字列
        ' Month strings from monthSet; position n maps to the muri/mara boxes numbered n+1.
        Dim tanmData(11) As String     '表示月
        Dim tmpMOun As Long = 0     '売上仮目標
        Dim tmpMAra As Long = 0     '粗利仮目標

        Try

            '担当者情報の取得
            strSQL = "select * from FS41 where FS41010 = '" & _
                     Replace(Trim(Strings.Left(listData, 3)), "'", "''") & "'"
            ' The key is the first three characters of the list text, trimmed, with single quotes
            ' doubled so it stays inside the SQL string literal.
            If Not FETCHCLS.fetchFS41(strSQL, tanCSV) Then
                Call COMMONMDL.errProc("frmMT41-DataDisp", "表示ﾃﾞｰﾀ取得に失敗しました。")
            Else        '"if-else-end if [データ取得]"

                ' Only the first returned row is used. If the fetch succeeds with no rows,
                ' indexing 0 throws and the exception reaches the list handler's Catch.
                tancode.Text = tanCSV(0).FS41010R
                tanname.Text = tanCSV(0).FS41030R

                strSQL = Nothing
                '担当者目標データの取得
                strSQL = "select * from FS411 where FS411010 = '" & _
                         Replace(Trim(Strings.Left(listData, 3)), "'", "''") & "'"

                ' Fetches every FS411 target row for the same code; these are matched to months
                ' below.
                If Not FETCHCLS.fetchFS411(strSQL, kakMoku) Then
                    Call COMMONMDL.errProc("frmMT41-DataDisp", "目標ﾃﾞｰﾀ取得に失敗しました。")
                Else        'if-else-end if [目標データ取得]

                    If COMMONMDL.monthSet(tanmData) Then
                        With Me
                            '画面へのセット処理
                            For myKai = 0 To 11
                                '各月の値の設定
                                For myCnt = 0 To kakMoku.Count - 1
                                    ' For each of the twelve months, every target row is scanned
                                    ' for a month value equal to the label. A row whose month
                                    ' equals tanmData(3) fills muri4 and mara4. Months with no row
                                    ' keep whatever their boxes already held. If two rows share a
                                    ' month, the later one shows in the boxes but both are added
                                    ' to the totals.
                                    If tanmData(myKai) = kakMoku(myCnt).FS411030R Then
                                        DirectCast(.mokGp.Controls("muri" & myKai + 1), TextBox).Text = _
                                                Format(kakMoku(myCnt).FS411040R, "###,##0")
                                        DirectCast(.mokGp.Controls("mara" & myKai + 1), TextBox).Text = _
                                                Format(kakMoku(myCnt).FS411050R, "###,##0")
                                        ' Only rows matched to a displayed month are added, so
                                        ' rows for other month values never reach uriKei or
                                        ' araKei.
                                        tmpMOun = tmpMOun + kakMoku(myCnt).FS411040R
                                        tmpMAra = tmpMAra + kakMoku(myCnt).FS411050R
                                    End If      'if-end if [該当月のみ処理]
                                Next        'Next-myCnt
                            Next        'Next-myKai

                            '売上・粗利計処理
                            DirectCast(.mokGp.Controls("uriKei"), TextBox).Text = Format(tmpMOun, "###,##0")
                            ' The totals are written directly instead of waiting for
                            ' TextBox_GotFocus to recompute them.
                            DirectCast(.mokGp.Controls("araKei"), TextBox).Text = Format(tmpMAra, "###,##0")

                            'ロック
                            If opsyu.Checked = True Then
                            End If
                        End With  'With-End with [画面へのセット処理]

                    Else    'if-else-end if [表示月の取得]
                        Call COMMONMDL.errProc("frmMT41-DataDisp", "表示月の取得に失敗しました。")
                    End If      'if-else-end if [表示月の取得]
                End If      'if-else-end if [目標データ取得]
            End If      'if-else-end if [データ取得]


            ' Also returned after a reported fetch or month failure; only exceptions signal
            ' failure to the caller.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------
    '機能:担当者別目標設定処理
    '引数:String
    '戻値:ﾌﾗｸﾞ
    '----------------------------------------------
    Private Function frmMokuDisp(ByVal listData As String) As Boolean
        ' Same lookup as dataDisp, but the output goes to the frmMT41Moku dialog instead of this
        ' form's edit boxes.
        Dim tanCSV As New ArrayList '出力CSV用
        Dim myKai As Integer = 0    'カウント[開]
        Dim myCnt As Integer = 0    'カウント[オール]
        Dim kakMoku As New ArrayList '目標データ
        Dim strSQL As String = Nothing  'SQL文文字列
        Dim tanmData(11) As String     '表示月
        Dim tmpMOun As Long = 0     '売上仮目標
        Dim tmpMAra As Long = 0     '粗利仮目標

        Try

            '担当者情報の取得
            strSQL = "select * from FS41 where FS41010 = '" & _
                     Replace(Trim(Strings.Left(listData, 3)), "'", "''") & "'"
            If Not FETCHCLS.fetchFS41(strSQL, tanCSV) Then
                Call COMMONMDL.errProc("frmMT41-frmMokuDisp", "表示ﾃﾞｰﾀ取得に失敗しました。")
            Else        '"if-else-end if [データ取得]"

                ' The dialog heading combines code and name with a space between them.
                frmMT41Moku.tanaName.Text = tanCSV(0).FS41010R & " " & tanCSV(0).FS41030R
                strSQL = Nothing
                '担当者目標データの取得
                strSQL = "select * from FS411 where FS411010 = '" & _
                         Replace(Trim(Strings.Left(listData, 3)), "'", "''") & "'"

                If Not FETCHCLS.fetchFS411(strSQL, kakMoku) Then
                    Call COMMONMDL.errProc("frmMT41-DataDisp", "目標ﾃﾞｰﾀ取得に失敗しました。")
                Else        'if-else-end if [目標データ取得]

                    If COMMONMDL.monthSet(tanmData) Then
                        '画面へのセット処理
                        For myKai = 0 To 11
                            '各月の値の設定
                            For myCnt = 0 To kakMoku.Count - 1
                                If tanmData(myKai) = kakMoku(myCnt).FS411030R Then
                                    ' Month labels are written only for months that have a
                                    ' matching target row; other month boxes are not touched here.
                                    DirectCast(frmMT41Moku.mokGp.Controls("txtm" & myKai + 1), TextBox).Text = tanmData(myKai)
                                    'すべてのｹｰｽで売上・粗利は入力不可とする
                                    '売上
                                    DirectCast(frmMT41Moku.mokGp.Controls("muri" & myKai + 1), TextBox).Enabled = False
                                    ' Amounts are formatted with digit grouping, so 1234567 is
                                    ' shown as "1,234,567".
                                    DirectCast(frmMT41Moku.mokGp.Controls("muri" & myKai + 1), TextBox).Text = _
                                            Format(kakMoku(myCnt).FS411040R, "###,##0")

                                    '粗利
                                    DirectCast(frmMT41Moku.mokGp.Controls("mara" & myKai + 1), TextBox).Enabled = False
                                    ' Gross profit for the same month row; the box is disabled
                                    ' just before this, so the dialog is view-only.
                                    DirectCast(frmMT41Moku.mokGp.Controls("mara" & myKai + 1), TextBox).Text = _
                                            Format(kakMoku(myCnt).FS411050R, "###,##0")

                                    ' Running totals over the matched rows only, written to the
                                    ' dialog's uriKei and araKei after both loops.
                                    tmpMOun = tmpMOun + kakMoku(myCnt).FS411040R
                                    tmpMAra = tmpMAra + kakMoku(myCnt).FS411050R

                                End If      'if-end if [該当月のみ処理]
                            Next        'Next-myCnt
                        Next        'Next-myKai

                        '売上・粗利計処理
                        DirectCast(frmMT41Moku.mokGp.Controls("uriKei"), TextBox).Text = Format(tmpMOun, "###,##0")
                        DirectCast(frmMT41Moku.mokGp.Controls("araKei"), TextBox).Text = Format(tmpMAra, "###,##0")
                    Else    'if-else-end if [表示月の取得]
                        Call COMMONMDL.errProc("frmMT41-DataDisp", "表示月の取得に失敗しました。")
                    End If      'if-else-end if [表示月の取得]
                End If      'if-else-end if [目標データ取得]
            End If      'if-else-end if [データ取得]

            ' True unless an exception is thrown; printView_DoubleClick shows the dialog whenever
            ' this returns.
            Return True
        Catch ex As Exception
            Throw
        End Try


    End Function
    '----------------------------------------------
    '機能:ﾛｯｸ処理
    '引数:なし
    '戻値:ﾌﾗｸﾞ
    '----------------------------------------------
    Private Function txtLock() As Boolean
        ' Modify and delete work on an existing record picked from the list, so the key box is
        ' made read-only and skipped by Tab. Register mode, or no mode checked, makes it editable
        ' again.
        Try
            'モード識別
            If opsyu.Checked = True Or opdel.Checked = True Then
                'ﾛｯｸ処理
                With tancode
                    .ReadOnly = True
                    .TabStop = False
                End With
            Else
                'ロック解除
                With tancode
                    .ReadOnly = False
                    .TabStop = True
                End With

            End If      'if-else-end if [モード識別]
            ' There is no failure path besides an exception, which is rethrown.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------
    '機能:データ入力チェック処理
    '引数:なし
    '戻値:ﾌﾗｸﾞ
    '----------------------------------------------
    Private Function dataCheck() As String
        ' Returns Nothing when the input is acceptable, otherwise the message to show.
        ' toolstripUpd_Click compares the result with Nothing and calls this again to display the
        ' text.
        Dim strSQL As String = Nothing
        Try
            '初期処理
            dataCheck = Nothing

            '削除モード
            If opdel.Checked = True Then
                ' Delete mode needs only a code, plus proof that no FT10 row refers to it.
                If tancode.Text = Nothing Then
                    dataCheck = "担当者ｺｰﾄﾞが入力されていません"
                Else        'if-else-end if [削除モード]

                    ' FT10 rows whose FT10020 holds this staff code count as uses that block
                    ' deletion.
                    strSQL = "select * from FT10 where FT10020 = '" & _
                            Replace(tancode.Text, "'", "''") & "'"

                    If FETCHCLS.existCheck(strSQL) Then
                        dataCheck = "得意先に担当者が" & vbCrLf & _
                                     "設定済みの為削除不可です。"
                    End If      '"if-else-end if [削除モード]"

                End If      '"if-else-end if [[コードの入力]]"

                ' Leaves before the name and amount checks, which only matter when saving.
                Exit Function
            End If  'if-end if [モード識別選択時]

            '担当者の入力チェック
            If tancode.Text = Nothing Then
                ' Register and modify modes need a code, a name, and numeric amounts for all
                ' twelve months.
                dataCheck = "担当者ｺｰﾄﾞが入力されていません"
            ElseIf tanname.Text = Nothing Then
                dataCheck = "担当者名が入力されていません"
            Else        '月別目標売上に数値か確認
                Dim i As Integer
                ' Checks months 1 to 12 in order and stops at the first failure. IsNumeric accepts
                ' grouped text such as "1,000" but rejects empty text, so a cleared box fails.
                For i = 1 To 12
                    '数値かどうかの確認()
                    If Not IsNumeric(DirectCast(mokGp.Controls("muri" & i), TextBox).Text) Or _
                       Not IsNumeric(DirectCast(mokGp.Controls("mara" & i), TextBox).Text) Then
                        dataCheck = "数値を入力してください。"
                        Exit Function
                    End If
                Next
            End If      '"if-else-end if [[入力チェック]"
        Catch ex As Exception
            Throw
        End Try

    End Function

    '----------------------------------------------
    '機能:担当者情報書き込み処理
    '引数:なし
    '戻値:ﾌﾗｸﾞ
    '----------------------------------------------
    Private Function insSQL() As Boolean
        ' Writes a new staff member as a single batch: one FS41 insert followed by twelve FS411
        ' inserts, joined by semicolons and sent in one exeSQL call. Exceptions are turned into
        ' False rather than rethrown.
        Dim strSQL As String = Nothing
        Dim myCnt As Integer = 0    'カウント変数 


        Try

            '書き込み処理
            insSQL = True
            'INSERT表文字設定
            '担当者テーブル
            'FS41010：社員コード
            'FS41020：部門コード
            'FS41030：社員名
            'FS411010：社員コード
            'FS411020：部門コード
            'FS411030：月分類
            'FS411040：目標売上
            'FS411050：目標粗利

            '担当者情報設定
            strSQL = "insert into FS41(FS41010,FS41020,FS41030) values("
            ' The code is trimmed and has quotes doubled; the same trimmed value keys the FS411
            ' rows below, so both tables hold matching codes.
            strSQL = strSQL & "'" & Replace(Trim(tancode.Text), "'", "''") & "',"
            ' The second FS41 column always receives the literal '000'.
            strSQL = strSQL & "'000',"
            ' The name is stored untrimmed, while updSQL trims it.
            strSQL = strSQL & "'" & Replace(tanname.Text, "'", "''") & "');"

            For myCnt = 1 To 12
                strSQL = strSQL & "insert into FS411(FS411010,FS411020,FS411030,FS411040,FS411050)"
                strSQL = strSQL & " values("
                strSQL = strSQL & "'" & Replace(Trim(tancode.Text), "'", "''") & "',"
                ' The second FS411 column receives a single space.
                strSQL = strSQL & "' ',"
                ' The month value saved is the label in the txtm box, which initClr filled from
                ' monthSet, so later lookups against monthSet strings find these rows.
                strSQL = strSQL & "'" & Replace(DirectCast(Me.mokGp.Controls("txtm" & myCnt), TextBox).Text, "'", "''") & "',"
                ' Grouping commas are stripped before CLng, so "12,345" is stored as 12345. Text
                ' that cannot convert throws, and the Catch below returns False.
                strSQL = strSQL & CLng(Replace(DirectCast(Me.mokGp.Controls("muri" & myCnt), TextBox).Text, ",", "")) & ","
                strSQL = strSQL & CLng(Replace(DirectCast(Me.mokGp.Controls("mara" & myCnt), TextBox).Text, ",", "")) & ");"
            Next

            '書き込み実行
            If FETCHCLS.exeSQL(strSQL, "FS41", tanArray) = False Then
                ' Nothing is cleared when the write fails, so the user's input stays on screen.
                Return False
            End If

            '初期化処理
            If Me.initClr = False Then
                ' After a successful insert the inputs are reset for the next entry; kenlist is
                ' not refilled because register mode shows no list.
                Call COMMONMDL.errProc("frmMt41-insSQL", "初期化に失敗しました。")
            End If
        Catch ex As Exception
            ' Any exception, including a failed amount conversion, is returned as False, and the
            ' caller then reports the add as failed.
            Return False
        End Try
    End Function

    '----------------------------------------------
    '機能:担当者情報修正処理
    '引数:なし
    '戻値:ﾌﾗｸﾞ
    '----------------------------------------------
    Private Function updSQL() As Boolean
        ' Saves the edited name and all twelve monthly targets of the code in tancode as one
        ' batch. UPDATE statements only change rows that already exist, so a month with no FS411
        ' row is not created here.
        Dim strSQL As String = Nothing
        Dim myCnt As Integer = 0    'カウント
        Dim lngUri As Long = 0      '売上
        Dim lngAra As Long = 0      '粗利
        Dim monthName(11) As String '月格納


        Try
            ' Concatenating onto a Nothing string treats it as empty, so the batch starts with the
            ' FS41 update.
            strSQL = strSQL & "update FS41 set FS41030 = '" & _
                    Replace(Trim(tanname.Text), "'", "''") & "'"
            strSQL = strSQL & " where FS41010 = '" & _
                    Replace(tancode.Text, "'", "''") & "';"

            '月設定
            If COMMONMDL.monthSet(monthName) Then
                For myCnt = LBound(monthName) To UBound(monthName)

                    ' Commas are stripped before CLng because dataDisp formats amounts with
                    ' grouping, such as "1,500,000".
                    lngUri = CLng(Replace(DirectCast(mokGp.Controls("muri" & myCnt + 1), TextBox).Text, ",", ""))
                    lngAra = CLng(Replace(DirectCast(mokGp.Controls("mara" & myCnt + 1), TextBox).Text, ",", ""))
                    '月目標額変更(更新)
                    strSQL = strSQL & "update FS411 set FS411040 = " & lngUri & ","
                    strSQL = strSQL & "FS411050 = " & lngAra
                    ' FS411 rows are keyed by the first three characters of the code, trimmed,
                    ' matching how dataDisp reads them.
                    strSQL = strSQL & " where FS411010 = '" & _
                            Replace(Trim(Strings.Left(tancode.Text, 3)), "'", "''") & "'"

                    ' Each statement is restricted to one month value from monthSet, so month
                    ' index n updates exactly the row for label n.
                    strSQL = strSQL & " and FS411030 = '" & monthName(myCnt) & "';"
                Next

                '更新実行
                If FETCHCLS.exeSQL(strSQL, "FS41", tanArray) = False Then
                    ' When the batch fails, the screen keeps the edited values.
                    Return False
                Else        'else-end if
                    '初期化処理
                    If Me.initClr = False Then
                        ' On success the inputs are reset, then listDisp below refills the modify
                        ' list from the cache.
                        Call COMMONMDL.errProc("frmMT41-udpSQL", "初期化に失敗しました。")
                    Else        'if-else-end if [初期化処理 文字クリア]

                        'ﾘｽﾄ出力
                        If Me.listDisp = False Then
                            Call COMMONMDL.errProc("frmMT41-updSQL", "ﾃﾞｰﾀ再表示に失敗しました。")
                        End If      '"if-else-end if [ﾃﾞｰﾀ再表示]"

                    End If      'if-else-end if [初期化処理 文字クリア]
                End If      'if-end if
            End If  'if-end if [月名格納]

            '更新処理
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------
    '機能:担当者情報削除処理
    '引数:なし
    '戻値:ﾌﾗｸﾞ
    '----------------------------------------------
    Private Function delSQL() As Boolean
        ' Removes the staff row and all of its target rows in one batch sent through exeSQL.
        Dim strSQL As String = Nothing
        Try
            ' Both statements use the untrimmed code from tancode, which is read-only in delete
            ' mode and filled from the selected record.
            strSQL = strSQL & "delete from FS41 where FS41010 = '" & _
                    Replace(tancode.Text, "'", "''") & "';"
            strSQL = strSQL & "delete from FS411 where FS411010 = '" & _
                    Replace(tancode.Text, "'", "''") & "'"

            '削除実行
            If FETCHCLS.exeSQL(strSQL, "FS41", tanArray) = False Then
                ' If the delete fails, the screen is left as it was.
                Return False
            Else        'if-end if [削除実行]
                '初期化処理
                If Me.initClr = False Then
                    ' After a successful delete the inputs are reset and the list refilled; both
                    ' steps use tanArray, which was passed to exeSQL.
                    Call COMMONMDL.errProc("frmMT41-delSQL", "初期化に失敗しました。")
                Else        'if-else-end if [初期化処理 文字クリア]

                    'ﾘｽﾄ出力
                    If Me.listDisp = False Then
                        Call COMMONMDL.errProc("frmMT41-delSQL", "ﾃﾞｰﾀ再表示に失敗しました。")
                    End If      '"if-else-end if [ﾃﾞｰﾀ再表示]"

                End If      'if-else-end if [初期化処理 文字クリア]
            End If      'if-end if [削除実行]

            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    '----------------------------------------------
    '機能:印刷・表示処理
    '引数:なし
    '戻値:ﾌﾗｸﾞ
    '----------------------------------------------
    Private Function viewDisp() As Boolean
        ' Rebuilds printView from the database: one row per staff member with yearly sales and
        ' profit targets and their ratio, then a total row. Returns False when the staff fetch or
        ' month lookup fails.
        Dim strSQL As String = Nothing      'SQL入力変数
        Dim lstVwIte As ListViewItem        'ﾘｽﾄviewの条件設定用           
        ' A fresh local list, so the summary always reflects the current FS41 contents regardless
        ' of the tanArray cache.
        Dim tanAray As New ArrayList        '担当者一覧CSV
        Dim moku As New ArrayList           '目標テーブルCSV
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer = 0
        ' Grand totals across all staff, used for the final row.
        Dim mokSum As Long = 0
        Dim araSum As Long = 0
        ' Yearly totals for the staff member being processed; they are reset after each row is
        ' added.
        Dim utiSurM As Long = 0
        Dim utiSura As Long = 0
        Dim tanmData(11) As String     '表示月


        Dim ow As Long = 0      '売上合計
        Dim rc As Single = 0.0  '粗利額・売上額計算用
        Try

            '担当者情報取得
            strSQL = "select * from FS41 order by FS41010"
            If FETCHCLS.fetchFS41(strSQL, tanAray) = False Then
                Return False
            Else

                If COMMONMDL.monthSet(tanmData) Then
                    ' The wait cursor stays on for one database query per staff member, plus the
                    ' first staff query.
                    Cursor.Current = Cursors.WaitCursor

                    With printView      'ﾘｽﾄviewの設定
                        ' Old rows are cleared so repeated tab clicks do not stack up duplicates.
                        .Items.Clear()      'クリア処理

                        For i = 0 To tanAray.Count - 1

                            lstVwIte = New ListViewItem
                            ' The item Text holds the code, which printView_DoubleClick passes to
                            ' frmMokuDisp.
                            lstVwIte.Text = tanAray(i).FS41010R
                            lstVwIte.SubItems.Add(tanAray(i).FS41030R)

                            '処理用クリア
                            strSQL = Nothing
                            '目標データ取得
                            strSQL = "select * from FS411 where FS411010 = '" & Replace(tanAray(i).FS41010R, "'", "''") & "'"

                            ' When this fetch fails, the staff member still gets a row, showing
                            ' zero totals.
                            If FETCHCLS.fetchFS411(strSQL, moku) Then
                                For j = 0 To 11
                                    For k = 0 To moku.Count - 1
                                        ' Only the first row matching each month is counted
                                        ' because of the Exit For, so at most twelve rows
                                        ' contribute per staff member.
                                        If tanmData(j) = moku(k).FS411030R Then
                                            utiSurM = utiSurM + moku(k).FS411040R
                                            utiSura = utiSura + moku(k).FS411050R
                                            Exit For
                                        End If      'if-end if [該当月を取得]
                                    Next
                                Next        'Next-j 月毎の取得
                            End If      'if-end if [目標データ取得]

                            '売上目標額出力
                            lstVwIte.SubItems.Add(Format(utiSurM, "###,##0"))

                            '粗利目標額
                            lstVwIte.SubItems.Add(Format(utiSura, "###,##0"))

                            '粗利率
                            lstVwIte.SubItems.Add(Format(rituCmp(utiSurM, utiSura), "###0.00") & "%")

                            '出力ﾘｽﾄviewへの追加()
                            .Items.Add(lstVwIte)

                            ' Staff totals are added to the grand totals before being reset.
                            mokSum = mokSum + utiSurM
                            araSum = araSum + utiSura
                            ' vbNullString is a null String, which converts to 0 for this Long, so
                            ' the per-staff sums restart at zero.
                            utiSurM = vbNullString
                            utiSura = vbNullString
                        Next        'Next-i

                        '合計行処理
                        lstVwIte = New ListViewItem
                        ' Empty Text marks the total row; printView_DoubleClick ignores
                        ' double-clicks on it.
                        lstVwIte.Text = ""
                        lstVwIte.SubItems.Add("【合計】")

                        lstVwIte.SubItems.Add(Format(mokSum, "#,##0"))
                        lstVwIte.SubItems.Add(Format(araSum, "#,##0"))
                        ' The total ratio is computed from the summed amounts, not averaged from
                        ' the per-staff ratios.
                        lstVwIte.SubItems.Add(Format(rituCmp(mokSum, araSum), "###0.00") & "%")
                        .Items.Add(lstVwIte)

                        'ﾃﾞｰﾀが17件を超える場合はﾘｽﾄの幅を変更
                        If tanAray.Count + 1 > 17 Then
                            ' Row count is staff plus the total row: 17 staff give 18 rows, more
                            ' than 17, so the width becomes 499. With 16 staff there are 17 rows
                            ' and the width stays 485.
                            .Width = 499
                        Else
                            .Width = 485
                        End If

                    End With      '"With-End With
                    Cursor.Current = Cursors.Default
                    ' Success also requires the month lookup; without months no row is built and
                    ' the list stays as it was.
                    Return True
                Else
                    Return False
                End If      'if-else-end in [月取得]

            End If      '"if-else-end if [CSV]"

        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------
    '機能:Excel処理
    '引数:なし
    '戻値:ﾌﾗｸﾞ
    '----------------------------------------------Upd----
    Private Function sheetPrint(Optional ByVal previewFlag As Boolean = False) As Boolean
        ' Late-bound Excel automation, so the workbook calls are resolved at run time.
        Dim xlApp As New Object   'Excel変数
        Dim moku As New ArrayList    '目標CSV
        Dim tanAray As New ArrayList '担当者一覧CSV
        Dim i As Integer = 0         'カウント1
        Dim j As Integer = 0         'カウント2
        Dim k As Integer = 0
        Dim strSQL As String = Nothing        'SQL文作成
        ' Per-month totals across all staff, index 0 to 11 in monthSet order, used for the closing
        ' total block.
        Dim moteMoun(11) As Long     '売上目標額積算用
        Dim moteAra(11) As Long      '粗利目標額積算用
        Dim tanmData(11) As String     '表示月

        '合計処理
        Dim ksMot As Long = 0   '合計売上目標金額
        Dim ksAra As Long = 0   '合計粗利目標金額
        Dim ryPaAc As Single = 0  '粗利率

        ' Each staff member takes three sheet rows: sales, gross profit, ratio.
        Dim xlRow As Long = 0   '行指定用


        Try

            '担当者情報取得
            strSQL = "select * from FS41 order by FS41010"
            ' When the staff fetch fails, the user sees a message and the function still returns
            ' True.
            If FETCHCLS.fetchFS41(strSQL, tanAray) = False Then
                MsgBox("印刷データがありません", vbExclamation, "担当者作成")
            Else

                '月設定
                If COMMONMDL.monthSet(tanmData) Then
                    Cursor.Current = Cursors.WaitCursor

                    ' Excel is started only after staff and months are both available.
                    xlApp = CreateObject("Excel.Application")

                    With xlApp
                        .Workbooks.Add()

                        '行の指定
                        With .Worksheets("Sheet1")
                            .Select()

                            '列の跨ぎの指定
                            With .Range(.Cells(1, 5), .Cells(1, 10))
                                ' The title spans columns E to J, merged into one centred cell.
                                .MergeCells = True
                                .HorizontalAlignment = -4108    'xlCenter
                                .Value = "担当者一覧"
                            End With

                            With .Range(.Cells(2, 1), .Cells(2, 2))
                                .HorizontalAlignment = -4108    'xlCenter
                            End With

                            '罫線の挿入
                            .Range(.Cells(2, 1), .Cells(2, 16)).Borders(9).LineStyle = 1

                            With .Range(.Cells(2, 4), .Cells(2, 16))
                                ' Month and total columns D to P are right-aligned to suit the
                                ' amount columns.
                                .HorizontalAlignment = -4152    'xlRight
                            End With

                            .Cells(2, 1).Value = "ｺｰﾄﾞ"
                            .Cells(2, 2).Value = "担当者名"
                            ' Month i goes to column i+4: the first month is in D, the twelfth in
                            ' O, and P holds the yearly total.
                            For i = LBound(tanmData) To UBound(tanmData)
                                .Cells(2, i + 4).Value = tanmData(i) & "月"
                            Next

                            .Cells(2, 16).Value = "合計"
                            'Excel印字処理
                            xlRow = 3
                            For i = 0 To tanAray.Count - 1

                                ' Text format keeps codes as written, so a code such as "007" is
                                ' not turned into the number 7.
                                .Cells(xlRow, 1).NumberFormat = "@"
                                .Cells(xlRow, 1).Value = tanAray(i).FS41010R
                                .Cells(xlRow, 2).Value = tanAray(i).FS41030R


                                '処理用クリア
                                strSQL = Nothing
                                '目標データ取得
                                strSQL = "select * from FS411 where FS411010 = '" & Replace(tanAray(i).FS41010R, "'", "''") & "'"

                                If FETCHCLS.fetchFS411(strSQL, moku) Then

                                    For j = 0 To 11
                                        For k = 0 To moku.Count - 1
                                            '月毎の積算
                                            If tanmData(j) = moku(k).FS411030R Then
                                                ' The row labels in column C are written only when
                                                ' at least one month matches, while column P is
                                                ' always written, showing 0 for a staff member with
                                                ' no target rows.
                                                .Cells(xlRow, 3).Value = "【売上目標】"

                                                .Cells(xlRow + 1, 3).Value = "【粗利目標】"
                                                .Cells(xlRow + 2, 3).Value = "【粗利益率】"

                                                '売上目標額出力
                                                .Cells(xlRow, j + 4).Value = Format(moku(k).FS411040R, "###,##0")

                                                '粗利目標額
                                                .Cells(xlRow + 1, j + 4).Value = Format(moku(k).FS411050R, "###,##0")

                                                '粗利率
                                                .Cells(xlRow + 2, j + 4).Value = Format(rituCmp(moku(k).FS411040R, moku(k).FS411050R), "###0.00") & "%"

                                                ' Per-staff yearly totals for column P; they are
                                                ' reset after each staff member.
                                                ksMot = ksMot + moku(k).FS411040R
                                                ksAra = ksAra + moku(k).FS411050R

                                                '月毎の合計
                                                moteMoun(j) = moteMoun(j) + moku(k).FS411040R
                                                ' Column totals across all staff for this month,
                                                ' which feed the final block.
                                                moteAra(j) = moteAra(j) + moku(k).FS411050R

                                                ' As in viewDisp, only the first row matching a
                                                ' month is used.
                                                Exit For
                                            End If
                                        Next
                                    Next        'Next-j 月毎のExcel印字
                                End If

                                '売上目標額合計出力
                                .Cells(xlRow, 16).Value = Format(ksMot, "###,##0")
                                '粗利目標額合計
                                .Cells(xlRow + 1, 16).Value = Format(ksAra, "###,##0")

                                '粗利率
                                .Cells(xlRow + 2, 16).Value = Format(rituCmp(ksMot, ksAra), "###0.00") & "%"

                                '積算金額リセット
                                ksMot = 0
                                ' Reset before the next staff member so their totals do not carry
                                ' over.
                                ksAra = 0

                                ' Three rows per staff member: the first uses rows 3–5, the second
                                ' 6–8, and after two staff the total block starts at row 9.
                                xlRow = xlRow + 3

                                'バー表示処理
                                '引数１[タイトル] 引数２[現在カウント] 引数３[最大カウント] 引数４[デフォルト空白]
                                Call COMMONMDL.barDisp("担当者一覧", i, tanAray.Count, Nothing)

                            Next        'First-Next 行数の取得

                            '合計行
                            ksMot = 0
                            ' The same variables are reused to sum the twelve month columns into
                            ' the overall total.
                            ksAra = 0
                            .Cells(xlRow, 2).Value = "□□　合計 □□"
                            .Cells(xlRow, 3).Value = "【売上目標】"   'Cells売上目標
                            .Cells(xlRow + 1, 3).Value = "【粗利目標】"     'Cells粗利目標
                            .Cells(xlRow + 2, 3).Value = "【粗利益率】"     'Cells粗利益目標

                            For i = LBound(moteMoun) To UBound(moteMoun)
                                '売上目標額出力
                                .Cells(xlRow, i + 4).Value = Format(moteMoun(i), "###,##0")

                                '粗利目標額出力
                                .Cells(xlRow + 1, i + 4).Value = Format(moteAra(i), "###,##0")

                                '粗利率
                                .Cells(xlRow + 2, i + 4).Value = Format(rituCmp(moteMoun(i), moteAra(i)), "###0.00") & "%"

                                '合計値の集計
                                ksMot = ksMot + moteMoun(i)
                                ' The overall totals come from the month columns, so they equal
                                ' the sum of every staff member's column P.
                                ksAra = ksAra + moteAra(i)
                            Next

                            .Cells(xlRow, 16).Value = Format(ksMot, "###,##0")
                            .Cells(xlRow + 1, 16).Value = Format(ksAra, "###,##0")
                            '粗利率
                            .Cells(xlRow + 2, 16).Value = Format(rituCmp(ksMot, ksAra), "###0.00") & "%"

                            'ﾍﾟｰｼﾞ設定   
                            If COMMONMDL.printSetup(xlApp.Worksheets("Sheet1"), "$1:$2", 0, 0) Then

                                '列の幅自動調整
                                With .UsedRange
                                    ' Font size and AutoFit are applied after all values are
                                    ' written, so the widths fit the final contents.
                                    .Font.Size = 10
                                    .EntireColumn.AutoFit()
                                End With

                                ' Leaves the first data cell selected when the workbook is shown.
                                .Cells(3, 1).Select()

                                ' Closing progress call with empty counts and the title passed in
                                ' the last argument.
                                Call COMMONMDL.barDisp(Nothing, 0, 0, "担当者一覧")

                            Else
                                ' When page setup fails, the data is still shown in Excel, without
                                ' the font and width adjustments.
                                Call COMMONMDL.errProc("frmMT41-sheetPrint", "ﾍﾟｰｼﾞ設定に失敗しました。")

                            End If

                        End With

                        'Excelの表示
                        .Visible = True

                        If previewFlag Then
                            ' Preview runs after the workbook is made visible, so Excel stays open
                            ' with the sheet once the preview closes.
                            .ActiveSheet.PrintPreview()
                        End If


                        'カーソルを元に戻す
                        Cursor.Current = Cursors.Default

                    End With      '"With-End With

                    'リリース処理
                    If System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
                    ' The COM reference is released and the variable cleared before the forced
                    ' garbage collection, so the late-bound wrapper can be collected.
                    xlApp = Nothing

                    'ガーベージコレクションを実行。
                    System.GC.Collect()

                End If      'if-end if [月格納処理]

            End If      'if-end if [CSV取得]


            ' Also returned when no data or no months were available; only exceptions reach the
            ' caller as failure.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------
    '機能:ﾂｰﾙﾊﾞｰ更新押下時イベント
    '引数:なし
    '戻値:なし
    '----------------------------------------------
    Private Sub toolstripUpd_Click(sender As Object, _
                           e As EventArgs)

        ' Handles the Update button: validates, then adds, modifies or deletes according to which
        ' mode option is checked.
        Dim strSQL As String = Nothing
        Dim strKEK As String = Nothing
        Try
            '更新処理作成処理
            strSQL = Nothing    'クリア処理

            '登録処理が選択されている場合
            If opent.Checked = True Then
                '人コード入力がない場合
                If tancode.Text = Nothing Then
                    ' Register mode checks for a code first, before dataCheck runs.
                    MsgBox("担当者コードが入力されていません", vbExclamation, "担当者作成")
                    Exit Sub
                End If

                '担当者チェック関数
                If dataCheck() <> Nothing Then
                    ' dataCheck is called again to get the message text it returned.
                    MsgBox(dataCheck(), vbInformation, "担当者作成")
                    Exit Sub
                End If

                'ﾃﾞｰﾀの重複があった時の確認メッセージ()
                strSQL = "select * from FS41 where FS41010 = '" & Replace(Trim(tancode.Text), "'", "''") & "'"
                ' A code already present in FS41 blocks the insert; the lookup uses the trimmed
                ' code, the same value insSQL stores.
                If Not FETCHCLS.existCheck(strSQL) Then
                    '追加処理を実行する
                    If Not Me.insSQL Then
                        ' insSQL returns False both for a failed write and for any exception, and
                        ' both end up here.
                        Call COMMONMDL.errProc("frmMT41-toolstripUpd_Click", "ﾃﾞｰﾀ追加に失敗しました。")
                    End If

                Else        'if-else-end if [追加確認]
                    MsgBox("コードが重複しています", vbExclamation, "分作成")
                    Exit Sub
                End If      'if-else-end if [追加実行]

                '修正処理が選択されている場合
            ElseIf opsyu.Checked = True Then
                '担当者チェック関数
                If dataCheck() <> Nothing Then
                    ' Modify mode runs dataCheck's name and numeric checks before updSQL.
                    MsgBox(dataCheck(), vbExclamation, "分類作成")
                    Exit Sub
                Else

                    '更新処理を実行する
                    If Not Me.updSQL Then
                        ' updSQL rethrows exceptions, so those go to the Catch below instead of
                        ' producing this message.
                        Call COMMONMDL.errProc("frmMT40-toolstripUpd_Click", "ﾃﾞｰﾀ修正に失敗しました。")
                    End If      '"if-else-end if [更新処理を実行する]"
                End If      '"if-else-end if [コードの入力値]"

                '削除処理が選択されている場合
            ElseIf opdel.Checked = True Then

                '担当者チェック関数
                If dataCheck() <> Nothing Then
                    MsgBox(dataCheck(), vbExclamation, "担当者作成")
                    Exit Sub
                Else        '"if-else-end if [コードの入力値]"

                    'ﾃﾞｰﾀの使用確認
                    strSQL = "select * from FT10 where FT10020 = '" & Replace(tancode.Text, "'", "''") & "'"

                    ' FT10 is checked again here, after dataCheck, so the delete stops with a
                    ' message if the code is referenced.
                    If Not FETCHCLS.existCheck(strSQL) Then
                        '更新処理を実行する
                        strKEK = MsgBox("担当者データ削除を実行します", vbYesNo + vbInformation, "担当者作成")
                        ' The MsgBoxResult is held as its numeric text and compared back with
                        ' vbYes, so only a Yes answer deletes; No leaves everything as it is.
                        If strKEK = vbYes Then
                            '更新処理を実行する
                            If Not Me.delSQL Then
                                Call COMMONMDL.errProc("frmMT40-toolstripUpd_Click", "ﾃﾞｰﾀ削除に失敗しました。")
                            End If      '"if-else-end if [更新実行]"
                        End If
                    Else        'if-else-end if [確認]
                        MsgBox("得意先に登録済みの為、削除不可です", vbExclamation, "担当者作成")
                        Exit Sub
                    End If      '"if-else-end if [ﾃﾞｰﾀの使用確認]"
                End If      '"if-else-end if [コードの入力値]"
            End If      '"if-else-end if [更新処理選択]"

        Catch ex As Exception
            ' Exceptions rethrown by updSQL or delSQL are reported here.
            Call COMMONMDL.errProc("frmMT4-toolstripUpd_Click", ex.ToString)
        End Try
    End Sub

    '----------------------------------------------
    '機能:ツールバー_印刷処理
    '引数:なし
    '戻値:なし
    '----------------------------------------------
    Private Sub toolstripExcelPut_Click(sender As Object, _
                           e As EventArgs)
        ' Holds the Yes/No answer as text, compared with vbYes below.
        Dim strKEK As String = Nothing  '処理区分用

        Try
            'メッセージ出力処理
            strKEK = MsgBox("担当者データ印刷を開始します", vbYesNo + vbInformation, "担当者作成")

            ' sheetPrint runs without preview; Excel opens visible with the finished sheet.
            If strKEK = vbYes Then
                '印刷処理を実行する
                If Not Me.sheetPrint Then
                    ' sheetPrint returns False only through an exception, and it rethrows those,
                    ' so failures go to the Catch below.
                    Call COMMONMDL.errProc("frmMT40-toolstripExcelPut_Click", "一覧表印刷に失敗しました。")
                End If      '"if-else-end if [印刷実行]"
            End If

        Catch ex As Exception
            Call COMMONMDL.errProc("frmMT41-toolstripExcelPut_Click", ex.ToString)
        End Try

    End Sub

    '----------------------------------------------
    '機能:ツールバー_プレビュー処理
    '引数:なし
    '戻値:なし
    '----------------------------------------------
    Private Sub toolstripExcelPreView_Click(sender As Object, _
                           e As EventArgs)
        Dim strKEK As String = Nothing  '処理区分用
        Try
            'メッセージ出力処理
            strKEK = MsgBox("担当者データプレビューを開始します", vbYesNo + vbInformation, "担当者作成")

            ' With previewFlag True, sheetPrint also opens Excel's print preview on the active
            ' sheet.
            If strKEK = vbYes Then
                'プレビュー処理を実行する
                If Not Me.sheetPrint(True) Then
                    Call COMMONMDL.errProc("frmMT40-toolstripExcelPreView_Click", "一覧表のExcel出力に失敗しました。")
                End If      '"if-else-end if [プレビュー実行]"
            End If

        Catch ex As Exception
            Call COMMONMDL.errProc("frmMT41-toolstripxcelPreView_Click", ex.ToString)
        End Try
    End Sub
    '----------------------------------------- 
    '機能:ツールバー_終了処理
    '引数:なし
    '戻値:なし
    '-----------------------------------------
    Private Sub toolstripEnd_Click(sender As Object, _
                           e As EventArgs)
        Dim strKEK As String = Nothing  '処理区分用

        ' Dispose closes the form and releases its controls, including the toolbar items created
        ' in code.
        Try
            'フォーム終了
            Me.Dispose()
        Catch ex As Exception
            Call COMMONMDL.errProc("frmMT41-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub
    '----------------------------------------------
    '機能:一覧表用printView設定
    '引数:なし
    '戻値:なし
    '----------------------------------------------
    Private Function viewInit() As Boolean
        ' Defines printView's five columns once at load. viewDisp adds sub-items in the same
        ' order: code, name, sales total, profit total, ratio.
        Try
            With printView
                .Columns.Clear()                    'カラムクリア
                ' Base width; viewDisp returns to this value when there are 17 rows or fewer.
                .Width = 485                        '横幅
                .View = View.Details                'View設定
                .LabelEdit = False                  'ラベルの変更(X)
                ' Keeps the selected row highlighted when focus leaves the list.
                .HideSelection = False              'コントロール外クリックしても選択解除しない 
                .AllowColumnReorder = True          '列の移動
                ' Full-row selection lets a double-click anywhere on the row select the item whose
                ' Text holds the code.
                .FullRowSelect = True               'アイテムの全行選択                                
                .GridLines = True                   '線表示
                .ShowItemToolTips = True            'ツールチップ表示

                '-------------リストビューへの印刷項目の追加
                .Columns.Add("ｺｰﾄﾞ", 40, HorizontalAlignment.Left)
                .Columns.Add("担当者名", 160, HorizontalAlignment.Left)
                ' Amount and ratio columns are right-aligned to match the formatted numbers.
                .Columns.Add("売上目標合計", 100, HorizontalAlignment.Right)
                .Columns.Add("粗利目標合計", 100, HorizontalAlignment.Right)
                .Columns.Add("目標利益率", 80, HorizontalAlignment.Right)

            End With      'End-With
            ' Always True unless an exception is thrown; Load treats False as a setup failure.
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Gross-profit ratio as a percentage: 250,000 profit on 1,000,000 sales gives 25, shown by
    ''' callers as "25.00%". When either amount is 0 the result is 0, so there is no division by
    ''' zero.
    ''' </summary>
    Private Function rituCmp(ByVal lngUri As Long, ByVal lngAra As Long) As Single

        Try
            ' Not is applied after each comparison, so this reads as profit nonzero and sales
            ' nonzero.
            If Not lngAra = 0 And Not lngUri = 0 Then
                ' Dividing Long values with / produces a Double, which is narrowed to Single on
                ' return.
                Return ((lngAra / lngUri) * 100)
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------
    '機能:ツールバーの文字記入処理
    '引数:toolstripName
    '戻値:なし
    '----------------------------------------------
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        ' Adds the Update, Print and Close items to the given ToolStrip and wires their Click
        ' handlers. It runs once from Load; calling it again would add the items again.
        Try
            '更新処理
            With toolStripItemUpd
                .Text = "更新(&U)"
                ' Icons are loaded from an icons folder under FETCHCLS.GetAppPath. A missing file
                ' throws, which skips every later item and the handler wiring at the end.
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/" & "icons" & "/" & "action_refresh_blue.gif")
            End With
            toolStripName.Items.Add(toolStripItemUpd)

            '印刷処理
            toolStripItemPrint.Text = "印刷(&X)"
            toolStripItemPrintPreView.Text = "プレビュー(&V)"
            With toolStripDropDownPrint
                .Text = "印刷(&I)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/" & "icons" & "/" & "table.gif")
                ' Print and preview are menu items in the drop-down, so Page_Click enables or
                ' disables both through toolStripDropDownPrint.
                .DropDownItems.Add(toolStripItemPrint)
                .DropDownItems.Add(toolStripItemPrintPreView)
            End With
            toolStripName.Items.Add(toolStripDropDownPrint)

            '終了処理
            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/" & "icons" & "/" & "action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            'イベントの追加
            AddHandler toolStripItemUpd.Click, AddressOf toolstripUpd_Click
            ' Handlers are attached after all items are in place; each Click leads to its own
            ' confirmation and action.
            AddHandler toolStripItemPrint.Click, AddressOf toolstripExcelPut_Click
            AddHandler toolStripItemPrintPreView.Click, AddressOf toolstripExcelPreView_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click

        Catch ex As Exception
            Call COMMONMDL.errProc("frmMT41-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

End Class         'CLASS-End Class
