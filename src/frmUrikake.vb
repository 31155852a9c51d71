''' <summary>
''' Builds a receivables management list for a chosen year and month. It loads the customer rows
''' from FT10, totals their FS50 detail records up to the month end, drops customers with no amounts
''' and no records, and appends a total row. Load prepares the list columns, the year and month
''' combos and the start/end code combos. Search runs dataDisp → GetDispData (uriSet, uriData,
''' uriDataEdit) → uriDispFunc, and leaves the result in the shared FT10ArrayList. The print,
''' preview and Excel buttons are enabled only after a search returns rows, and they render that
''' same list through a report component or a new Excel workbook.
''' </summary>
Public Class frmUrikake
    ''' <summary>
    ''' Shared between methods: StartEndSet first fills it with every FT10 master row to build the
    ''' code combos. GetDispData then refills it with aggregated rows plus a trailing total row, and
    ''' the list, print and Excel routines read it from there.
    ''' </summary>
    Dim FT10ArrayList As ArrayList = New ArrayList            ''取引先マスタデータ(月ごとに更新データ取得）
    Private FT10Edit As ArrayList = New ArrayList             ''取引先マスタデータ（必要データを編集）
    ''' <summary>
    ''' Detail records loaded by uriData through fetchMei and passed to uriDataSyu for totalling.
    ''' </summary>
    Private FS50ArrayList As ArrayList = New ArrayList          'メイン取引データセット

    Private prtDoc As System.Drawing.Printing.PrintDocument
    Private prtFont As System.Drawing.Font
    Private prtObj As System.Drawing.Graphics
    Private prtView As PrintPreviewDialog

    ''' <summary>
    ''' Created with the form; toolStripMenuSet places them on the ToolStrip and attaches their
    ''' Click handlers, and it is called only from Load, so each handler is attached once.
    ''' </summary>
    Private toolStripItemSearch As New ToolStripButton              '検索ボタン
    Private toolStripDropDownPrint As New ToolStripDropDownButton
    Private toolStripItemPrint As New ToolStripMenuItem             '印刷ボタン
    Private toolStripItemPrintPreView As New ToolStripMenuItem      'プレビューボタン
    Private toolStripItemExcel As New ToolStripButton               'エクセルボタン
    Private toolStripSep As New ToolStripSeparator
    Private toolStripItemEnd As New ToolStripButton                 '終了ボタン

    Private Sub frmUrikake_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each setup step must return True before the next runs; the first False stops the chain
        ' and reports that stage through errProc. Print and Excel start disabled because
        ' FT10ArrayList holds only master rows until a search replaces them with totals.
        Try
            ''二重枠に設定
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            ' The toolbar items are added first so the Enabled flags set further down apply to
            ' buttons already on the strip.
            toolStripMenuSet(ToolStrip)

            If viewInt() Then '' View初期設定 
                If setNen(cmbNen, Nothing, False, False) Then '' 処理年（西暦）設定
                    If setMdate(cmbMonth, Nothing, False) Then '' 経過月設定
                        If StartEndSet() Then
                            ' The "all codes" box starts checked, so the code combos are disabled
                            ' and GetDispData builds its query without a code range.
                            chkAll.Checked = True  ''開始終了コード有効状態
                            cmbScode.Enabled = False ''開始終了コード無効
                            cmbEcode.Enabled = False ''開始終了コード無効
                            toolStripDropDownPrint.Enabled = False  ''印刷ボタン無効
                            toolStripItemExcel.Enabled = False
                        Else
                            errProc("frmUrikake-Load", "スタートエンド設定に失敗しました。")
                        End If
                    Else
                        errProc("frmUrikake-Load", "処理日付設定に失敗しました。")
                    End If
                Else
                    errProc("frmUrikake-Load", "処理日付設定に失敗しました。")
                End If
            Else
                errProc("frmUrikake-Load", "伝票日付設定に失敗しました。")
            End If

        Catch ex As Exception
            errProc("frmUrikake-Load", ex.ToString)
        End Try
    End Sub
   
    Private Sub chkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.Click
        ' Unchecking enables both combos; startEndCheck and GetDispData then read the first 13
        ' characters of each combo's text as the code range.
        Try
            If chkAll.Checked Then ''全体チェックボックスがtrue=全て処理
                cmbScode.Enabled = False ''開始終了コード無効
                cmbEcode.Enabled = False ''開始終了コード無効
            Else
                cmbScode.Enabled = True ''開始終了コード有効
                cmbEcode.Enabled = True ''開始終了コード有効
            End If


        Catch ex As Exception
            errProc("frmUrikake-chkAll_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Wired by AddHandler in toolStripMenuSet rather than Handles. dataDisp shows its own
        ' messages and returns True on every path that does not throw, so in practice failures
        ' reach the Catch here as exceptions.
        Try
            uriView.Focus()
            If Not dataDisp() Then ''データ表示
                errProc("frmUrikake-toolstripSearch_Click", "検索処理に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmUrikake-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripPrintPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strMsg As String = Nothing
        Try
            ' MsgBox returns Yes or No, and printing starts only on Yes. uriPrint then works on
            ' whatever FT10ArrayList holds from the last successful search.
            strMsg = MsgBox("売掛管理表印刷を開始します", vbInformation + vbYesNo, "売掛管理表")

            If strMsg = vbYes Then
                If Not uriPrint(FT10ArrayList, False) Then ''False=印刷実行
                    errProc("frmUrikake-toolstripPrintPut_Click", "売掛管理表印刷に失敗しました")
                End If ''
            End If

        Catch ex As Exception
            errProc("frmUrikake-toolstripPrintPut_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripPrintPreView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strMsg As String = Nothing

        Try
            ' Same path as printing, except that True makes uriPrint show the rendered report
            ' inside the main window instead of sending it to the printer.
            strMsg = MsgBox("売掛管理表プレビューを開始します", vbInformation + vbYesNo, "売掛管理表")

            If strMsg = vbYes Then
                If Not uriPrint(FT10ArrayList, True) Then ''True=プレビュー
                    errProc("frmUrikake-toolstripPrintPreView_Click", "売掛管理表プレビューに失敗しました")
                End If ''
            End If

        Catch ex As Exception
            errProc("frmUrikake-toolstripPrintPreView_Click", ex.ToString)
        End Try

    End Sub

    Private Sub toolstripExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim strMsg As String = Nothing
        Try
            ' Only Yes starts the export, and uriExcel builds the workbook from the FT10ArrayList
            ' left by the last search.
            strMsg = MsgBox("売掛管理表をエクセルに出力します", vbInformation + vbYesNo, "売掛管理表")

            If strMsg = vbYes Then
                If Not uriExcel(FT10ArrayList) Then
                    errProc("frmUrikake-toolstripExcel_Click", "売掛管理表作成に失敗しました")
                End If 'uriExcel
            End If
        Catch ex As Exception
            errProc("frmUrikake-toolstripExcel_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Closes and releases the form right away, with no confirmation.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmUrikake-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ''
    ''   売掛管理データ表示処理
    ''
    Private Function dataDisp() As Boolean
        ' Validates the code range, then asks GetDispData for rows. True enables print and Excel
        ' and fills the list. False (no rows) disables them and clears the list. An invalid range
        ' only shows a message and leaves the list and buttons as they were.
        Dim strChkData As String = Nothing '' 開始終了コードブランクチェック

        Try
            strChkData = startEndCheck() '' 開始終了コードブランクチェック
            ' startEndCheck returns Nothing when the range is acceptable; any other value is the
            ' message text to show.
            If strChkData = Nothing Then
                If GetDispData() Then ''データ抽出処理（True=データ有り）
                    toolStripDropDownPrint.Enabled = True '' 印刷ボタン有効

                    toolStripItemExcel.Enabled = True

                    If uriDispFunc(FT10ArrayList) Then ''データ表示
                        uriView.Focus()
                    Else
                        errProc("frmUrikake-dataDisp", "データ表示に失敗しました。")
                    End If
                Else ''データなし
                    toolStripDropDownPrint.Enabled = False '' 印刷ボタン無効
                    toolStripItemExcel.Enabled = False
                    uriView.Items.Clear() '' List用データ初期化
                End If ''GetDispData
            Else ''開始終了コードブランクチェック
                ''開始終了コード選択に誤りあり
                MsgBox(strChkData, vbExclamation + vbOKOnly, "売掛管理表")
            End If ''startEndCheck
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''開始終了コードセット
    Private Function StartEndSet() As Boolean
        ' Refills both code combos from every FT10 row, ordered by code, and loads those rows into
        ' FT10ArrayList as a side effect. It returns True whether or not fetchFT10 found rows.
        Dim FT10SQL As String = Nothing
        Dim cnt As Long = 0

        Try
            cmbScode.Items.Clear()
            cmbEcode.Items.Clear()
            FT10SQL = FT10SQL & "select * from FT10 order by FT10010"
            If fetchFT10(FT10SQL, FT10ArrayList) Then
                For cnt = 0 To FT10ArrayList.Count - 1
                    ' Each item is the code padded to 13 characters followed by at most 12
                    ' characters of the name. For code "A01", the item text is "A01" plus 10
                    ' spaces and then the name, so Trim(Left(Text, 13)) gives back "A01".
                    cmbScode.Items.Add(FT10ArrayList.Item(cnt).FT10010R.PadRight(13) & Strings.Left(FT10ArrayList.Item(cnt).FT10060R, 12))
                    cmbEcode.Items.Add(FT10ArrayList.Item(cnt).FT10010R.PadRight(13) & Strings.Left(FT10ArrayList.Item(cnt).FT10060R, 12))
                Next cnt
            End If ''fetchFT10

            ''コンボボックス初期化
            If cmbScode.Items.Count <> 0 Then
                ' Selecting index 0 in both combos shows the first code rather than a blank. This
                ' runs only when at least one master row was loaded.
                cmbScode.SelectedIndex = 0 ''なにも入れないと空白を表示
                cmbEcode.SelectedIndex = 0
            End If ''cmbScode
            chkAll.Checked = True ''全て処理有効
            Return True
        Catch
            Throw
        Finally

        End Try


    End Function

    ''開始終了コードチェック
    Private Function startEndCheck() As String
        ' Checks the range only when "all codes" is unchecked. The two codes are compared as
        ' strings, character by character, so "9" counts as greater than "10" and that pair is
        ' rejected.
        Dim strMsg As String = Nothing

        Try
            If chkAll.Checked = False Then '' 全体チェックなし=一部選択
                If (Trim(Strings.Left(cmbScode.Text, 13)) > Trim(Strings.Left(cmbEcode.Text, 13))) Then '' 開始コードが終了コードより大きいか（万一）
                    ''半角13バイト
                    strMsg = "開始・終了コード選択に誤りがあります"
                End If '' 開始コードが終了コードより大きいか（万一）
            End If '' 全体チェック
            Return strMsg
        Catch
            Throw
        End Try

    End Function

    ''
    ''　日付取得
    ''
    Private Function selDate() As String

        ' Joins the year combo text, sMark and the month combo text, then passes the result
        ' through cnvSeireki. uriData hands this value to fromToSet to get the date range.
        Dim sel_date As String = Nothing
        sel_date = cmbNen.Text & sMark
        sel_date = sel_date & cmbMonth.Text
        sel_date = cnvSeireki(sel_date)
        Return sel_date
    End Function
   
    ''' <summary>
    ''' Returns True only when at least one row survives filtering. The loop that sets the result
    ''' never runs on an empty list, so the result stays False, and a failed uriDataEdit also leaves
    ''' it False after reporting.
    ''' </summary>
    Private Function GetDispData() As Boolean
        Dim uriSQL As String = Nothing
        Dim cnt As Integer = 0
        Dim ary(4) As Long          ''0-前月残累計,1-入金累計,2-売上累計,3-消費税累計,4-手形累計

        Dim vtaDat As fetchCls.uriData       ''集計表示用データ定義

        Try
            ' Sets the wait cursor for the whole fetch-and-aggregate sequence; uriDispFunc
            ' restores the default cursor later.
            Cursor.Current = Cursors.WaitCursor
            uriSQL = "select FT10010,"
            uriSQL = uriSQL & "FT10020,"
            uriSQL = uriSQL & "FT10040,"
            uriSQL = uriSQL & "FT10060,"
            uriSQL = uriSQL & "FT10080,"
            uriSQL = uriSQL & "FT10090,"
            uriSQL = uriSQL & "FT10100,"
            uriSQL = uriSQL & "FT10150,"
            uriSQL = uriSQL & "FT10160,"
            uriSQL = uriSQL & "FT10170 from FT10"

            If chkAll.Checked = False Then '' 開始終了コード一部選択
                ' The range is inclusive at both ends. Single quotes in a code are doubled so they
                ' stay inside the SQL string literal.
                uriSQL = uriSQL & " where FT10010 between '" & Trim(Strings.Left(cmbScode.Text, 13)).Replace("'", "''") & "'"
                uriSQL = uriSQL & " and '" & Trim(Strings.Left(cmbEcode.Text, 13)).Replace("'", "''") & "'"
            End If '' 開始終了コード一部選択
            uriSQL = uriSQL & " order by FT10010"

            ' The chain runs in this order: uriSet loads the selected customers into
            ' FT10ArrayList, uriData adds their totals, blnShimePrt checks that something is
            ' showable, and uriDataEdit drops the empty rows. Any False here returns False, and
            ' dataDisp then clears the list.
            If uriSet(uriSQL, FT10ArrayList) Then ''FT10からデータ取得（得意先マスタ）
                If uriData(FT10ArrayList) Then ''未精算データ集計

                    If blnShimePrt(FT10ArrayList) Then ''表示する取引先があるか

                        If uriDataEdit(FT10ArrayList) Then ''表示データ編集

                            For cnt = 0 To FT10ArrayList.Count - 1
                                ''表示データがある場合はＯＫボタンを使用可にする
                                If FT10ArrayList.Count <> 0 Then GetDispData = True
                                ' Running totals across all kept rows. For example, two rows with
                                ' urizZan 100,000 and 50,000 give ary(0) = 150,000.
                                ary(0) += FT10ArrayList(cnt).urizZan
                                ary(1) += FT10ArrayList(cnt).uriNyu
                                ary(2) += FT10ArrayList(cnt).uriUri
                                ary(3) += FT10ArrayList(cnt).uriZei
                                ary(4) += FT10ArrayList(cnt).uriTeg
                            Next
                            ' The total row sets only the name and the five amounts. It is
                            ' appended last, which is why uriDispFunc tints the last element and
                            ' uriExcel borders it.
                            vtaDat = New fetchCls.uriData
                            vtaDat.uriName = "◆◇　合計　◇◆"
                            vtaDat.urizZan = ary(0)
                            vtaDat.uriNyu = ary(1)
                            vtaDat.uriUri = ary(2)
                            vtaDat.uriZei = ary(3)
                            vtaDat.uriTeg = ary(4)
                            FT10ArrayList.Add(vtaDat)
                        Else ''uriDataEdit
                            errProc("frmUrikake-GetDispData", "売掛管理データ編集に失敗しました")
                        End If
                    Else '' blnShimePrt
                        Return False
                    End If
                Else '' uriData
                    Return False
                End If
            Else '' uriSet
                Return False
            End If
        Catch
            Throw
        End Try
    End Function

   
    ''未精算データを集計
    Private Function uriData(ByRef FT10ArrayList As ArrayList) As Boolean

        ' Gets the date range for the selected month, fetches matching FS50 records, and has
        ' uriDataSyu total them into the customer list.
        Dim fromto As fromToDate = Nothing
        Dim fetch_sql As String = Nothing
       
        Try
            ' fromToSet fills fromto with startDay and endDay. The query built here (blnMeifetch
            ' False) uses only endDay, so it covers every outstanding record up to the month end.
            If fromToSet(selDate, fromto) Then '' fromto:日付範囲

                ''実行文作成（未精算データ抽出追加条件）
                fetch_sql = uriMeiSQL(fromto)

                ' The status text is set and the window refreshed so the message is painted before
                ' the blocking fetch. It is cleared afterwards on every non-exception path.
                MellaVex.ToolStripStatusLabelInfo.Text = "データを読込んでいます…"
                MellaVex.Refresh()
                ' uriDataSyu receives the date range, the customer list and the detail records.
                ' Later steps read the amounts from the customer list only.
                If fetchMei(fetch_sql, FS50ArrayList) Then ''FS50からデータを取得
                    If Not uriDataSyu(fromto, FT10ArrayList, FS50ArrayList) Then ''uriDataSyu
                        errProc("frmUrikake-uriData", "売掛管理データ集計に失敗しました")
                    End If ''uriDataSyu
                End If ''fetchMei
            Else ''fromToSet
                errProc("frmUrikake-uriData", "日付範囲取得に失敗しました")
            End If ''fromToSet

            MellaVex.ToolStripStatusLabelInfo.Text = Nothing
            MellaVex.Refresh()

            ' Returns True even after a step reported an error through errProc, so GetDispData
            ' goes on with whatever FT10ArrayList then holds.
            Return True
        Catch
            Throw

        Finally


        End Try
    End Function

    '' 表示データ編集
    ''  金額またはデータ件数のある得意先のみ取得
    Private Function uriDataEdit(ByRef FT10ArrayList As ArrayList) As Boolean

        ' Keeps only customers with any nonzero amount or record count, and replaces the list
        ' contents with fresh copies of those rows in their original code order.
        Dim cnt As Integer = 0          ''カウンタ
        Dim es As Integer = 0           ''編集後データカウンタ

        Dim editArray As ArrayList = New ArrayList ''表示データ格納用
        Dim syuTyu As fetchCls.uriData = Nothing
        Dim syuMon As fetchCls.uriData = Nothing

        Dim strURI As String = Nothing
        Dim strCODE As String = Nothing

        Try
            If blnShimePrt(FT10ArrayList) Then ''表示する取引先があるか
                For cnt = 0 To FT10ArrayList.Count - 1
                    ' A customer is kept if any one test is nonzero. For example, a row with all
                    ' amounts zero but uriDataCnt = 2 stays, because it has records in the period.
                    If FT10ArrayList(cnt).urizZan <> 0 Or
                       FT10ArrayList(cnt).uriNyu <> 0 Or
                       FT10ArrayList(cnt).uriUri <> 0 Or
                       FT10ArrayList(cnt).uriZei <> 0 Or
                       FT10ArrayList(cnt).uriTeg <> 0 Or
                       FT10ArrayList(cnt).uriDataCnt <> 0 Then

                        syuTyu = New fetchCls.uriData
                        syuTyu.uriCode = FT10ArrayList(cnt).uriCode
                        syuTyu.uriTanCode = FT10ArrayList(cnt).uriTanCode
                        syuTyu.uriName = FT10ArrayList(cnt).uriName
                        syuTyu.urizZan = FT10ArrayList(cnt).urizZan
                        syuTyu.uriNyu = FT10ArrayList(cnt).uriNyu
                        syuTyu.uriUri = FT10ArrayList(cnt).uriUri
                        syuTyu.uriUriZei = FT10ArrayList(cnt).uriUriZei
                        syuTyu.uriZei = FT10ArrayList(cnt).uriZei
                        syuTyu.uriZeikub = FT10ArrayList(cnt).uriZeiKub
                        syuTyu.uriYaku = FT10ArrayList(cnt).uriYaku
                        syuTyu.uriTeg = FT10ArrayList(cnt).uriTeg
                        syuTyu.uriDataCnt = FT10ArrayList(cnt).uriDataCnt
                        editArray.Add(syuTyu)
                    End If
                Next

                ' The same ArrayList object is cleared and refilled in place, so the caller's
                ' FT10ArrayList reference now holds only the kept rows.
                FT10ArrayList.Clear() ''配列クリア　後ソート用再格納

                For es = 0 To editArray.Count - 1
                    syuMon = New fetchCls.uriData
                    syuMon.uriCode = editArray(es).uriCode
                    syuMon.uriTanCode = editArray(es).uriTanCode
                    syuMon.uriName = editArray(es).uriName
                    syuMon.urizZan = editArray(es).urizZan
                    syuMon.uriNyu = editArray(es).uriNyu
                    syuMon.uriUri = editArray(es).uriUri
                    syuMon.uriUriZei = editArray(es).uriUriZei
                    syuMon.uriZei = editArray(es).uriZei
                    syuMon.uriZeikub = editArray(es).uriZeikub
                    syuMon.uriYaku = editArray(es).uriYaku
                    syuMon.uriTeg = editArray(es).uriTeg
                    syuMon.uriDataCnt = editArray(es).uriDataCnt
                    FT10ArrayList.Add(syuMon)
                Next ' ARraylist 格納
            End If ''
            Return True
        Catch
            Throw
        Finally


        End Try
    End Function
   
    ''売掛管理データの表示
    Private Function uriDispFunc(ByRef FT10ArrayList As ArrayList) As Boolean

        ' Rebuilds the list view from FT10ArrayList, one item per element including the total row.
        ' It always returns True unless an exception occurs.
        Dim cnt As Integer = 0
        Dim uriZan As Long = 0
        Dim allcnt As Long = 0
        Dim divCnt As Single

        Try
            Cursor.Current = Cursors.WaitCursor '' 砂時計表示

            ' With an empty list the existing items are left untouched; dataDisp clears the list
            ' itself in that case.
            If FT10ArrayList.Count <> 0 Then '' 表示配列数あり
                With uriView
                    .Items.Clear() ''List初期化

                    For cnt = 0 To FT10ArrayList.Count - 1 '' 配列分listに入れる
                        Dim lItem As New ListViewItem
                        lItem.Text = FT10ArrayList(cnt).uriCode
                        lItem.SubItems.Add(FT10ArrayList(cnt).uriName)
                        lItem.SubItems.Add(Format(FT10ArrayList(cnt).urizZan, "#,##0"))
                        lItem.SubItems.Add(Format(FT10ArrayList(cnt).uriNyu, "#,##0"))
                        ' The difference column is the previous balance minus deposits. For
                        ' example, 100,000 − 60,000 shows as "40,000".
                        lItem.SubItems.Add(Format((FT10ArrayList(cnt).urizZan - FT10ArrayList(cnt).uriNyu), "#,##0"))
                        lItem.SubItems.Add(Format(FT10ArrayList(cnt).uriUri, "#,##0"))
                        lItem.SubItems.Add(Format(FT10ArrayList(cnt).uriZei, "#,##0"))
                        ' Current balance = previous balance − deposits + sales + tax. For
                        ' example, 100,000 − 60,000 + 50,000 + 5,000 = 95,000.
                        uriZan = (FT10ArrayList(cnt).urizZan _
                                  - FT10ArrayList(cnt).uriNyu +
                                  FT10ArrayList(cnt).uriUri +
                                  FT10ArrayList(cnt).uriZei)
                        lItem.SubItems.Add(Format(uriZan, "#,##0"))
                        ' A space is added when there is no terms value, so the tax column below
                        ' stays in its position.
                        If FT10ArrayList(cnt).uriYaku <> Nothing Then
                            lItem.SubItems.Add(FT10ArrayList(cnt).uriYaku)
                        Else
                            lItem.SubItems.Add(" ")
                        End If
                        ' Shows only the first character of the tax-class name in the narrow "税"
                        ' column.
                        lItem.SubItems.Add(Strings.Left(zeiName(FT10ArrayList(cnt).uriZeiKub, False), 1))

                        ''合計行の色替え
                        If cnt = FT10ArrayList.Count - 1 Then
                            lItem.BackColor = Color.AliceBlue
                        End If
                        .Items.Add(lItem)
                        allcnt = allcnt + 1
                        ' Every 300th item (300, 600, 900 …), allcnt Mod 300 is 0 and pending
                        ' window messages are processed. The wait cursor is then set again after
                        ' DoEvents.
                        If allcnt >= 300 Then
                            divCnt = allcnt Mod 300
                            If divCnt = 0 Then ''マーキーのフリーズ防止
                                Application.DoEvents()
                                Cursor.Current = Cursors.WaitCursor '' 砂時計表示
                            End If ''
                        End If
                    Next cnt

                    ''左右移動と位置合わせ
                    If FT10ArrayList.Count >= 20 Then ''20件以上の場合ならリスト幅をひろげる
                        .Width = 759
                    Else
                        .Width = 745
                    End If
                End With
            End If '' FT10ArrayList.count

            Return True
        Catch
            Throw
        Finally
            ' The default cursor is restored even when an exception is rethrown.
            Cursor.Current = Cursors.Default '' 砂時計表示を止める

        End Try
    End Function

    ''' <summary>
    ''' Builds the FS50 query in one of two modes. The default mode returns all records up to endDay
    ''' for every customer, ordered by customer and date. With blnMeifetch it returns only one
    ''' customer's records between startDay and endDay, with extra sort keys.
    ''' </summary>
    Private Function uriMeiSQL(ByRef ftoDate As fromToDate, Optional ByVal blnMeifetch As Boolean = False, Optional ByVal tkCode As String = Nothing) As String
        Dim strSQL As String = Nothing
        Try
            ' FS50010 is compared as text against '2', while FS50060 is compared to the number 99.
            strSQL = "select * from FS50 where FS50010 <= '2'" ''メインレコード
            strSQL = strSQL & " and FS50060 <>" & 99
            If blnMeifetch Then  '' 処理月（得意先単位）
                strSQL = strSQL & " and FS50040 between '" & ftoDate.startDay & "'"
                strSQL = strSQL & " and '" & ftoDate.endDay & "'"
                ' Single quotes in the customer code are doubled so the value stays inside the
                ' literal.
                strSQL = strSQL & " and FS50070 = " & "'" & Trim(tkCode).Replace("'", "''") & "'"
            Else
                strSQL = strSQL & " and FS50040 <= '" & ftoDate.endDay & "'"
            End If

            ' Records flagged '*' in FS50260 are left out of the report.
            strSQL = strSQL & " and FS50260 <> '*'" ''帳票対象外'*' はずす
            strSQL = strSQL & " order by FS50070,FS50040"
            If blnMeifetch Then
                strSQL = strSQL & ",FS50010,FS50050,FS50060"
            End If

            Return strSQL
        Catch
            Throw
        End Try
    End Function

    Private Function uriExcel(ByRef uriData As ArrayList) As Boolean
        ' Exports FT10ArrayList to Sheet1 of a new Excel workbook using the same row filter as
        ' printing, then leaves Excel visible for the user. The workbook is not saved here.
        Dim cnt As Integer = 0
        Dim xlRow As Long = 0
        Dim xlRow1 As Long = 0
        Dim xlApp As New Object
        '''ｴｸｾﾙ　EXCEL.APPLICATION生成
        '''**************************************************
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Late binding through CreateObject needs Excel installed, and all calls on xlApp are
            ' resolved at run time.
            xlApp = CreateObject("Excel.Application") ''エクセル起動
            With xlApp ''

                .Workbooks.Add()
                With .Worksheets("Sheet1") ''EXCELをsheet1で表示
                    .Select()

                    ' The column layout and the header must succeed before any rows are written.
                    ' Either failure is only reported, and Excel is still shown with whatever the
                    ' sheet holds.
                    If Not uriFormat(xlApp.Worksheets("Sheet1")) Then ''ｼｰﾄ定義
                        errProc("frmUrikake-seiExcel", "ｼｰﾄ定義に失敗しました。")
                    Else
                        If Not uriHeader(xlApp.Worksheets("Sheet1")) Then
                            errProc("frmUrikake-seiExcel", "見出し作成に失敗しました。")
                        Else
                            ' xlRow starts at 1 and rises by 2 before each row, so data lands on
                            ' rows 3, 5, 7 …, one row apart below the two header rows.
                            xlRow = 1

                            For cnt = 0 To uriData.Count - 1
                                ' This test matches the list filter, so rows with only notes or
                                ' only records are kept on the sheet.
                                If uriData(cnt).urizZan <> 0 Or
                                   uriData(cnt).uriNyu <> 0 Or
                                   uriData(cnt).uriUri <> 0 Or
                                   uriData(cnt).uriZei <> 0 Or
                                   uriData(cnt).uriTeg <> 0 Or
                                   uriData(cnt).uriDataCnt <> 0 Then

                                    ''行セット
                                    xlRow += 2
                                    ' The "@" text format keeps the code exactly as stored, for
                                    ' example with its leading zeros.
                                    .Cells(xlRow, 1).NumberFormat = "@"
                                    .Cells(xlRow, 1).Value = uriData(cnt).uriCode
                                    .Cells(xlRow, 2).Value = uriData(cnt).uriName
                                    .Cells(xlRow, 3).Value = Format(uriData(cnt).urizZan, "###,##0")
                                    .Cells(xlRow, 4).Value = Format(uriData(cnt).uriNyu, "###,##0")
                                    .Cells(xlRow, 5).Value = Format((uriData(cnt).urizZan - uriData(cnt).uriNyu), "###,##0")
                                    .Cells(xlRow, 6).Value = Format(uriData(cnt).uriUri, "###,##0")
                                    .Cells(xlRow, 7).Value = Format(uriData(cnt).uriZei, "###,##0")
                                    ' xlRow1 holds the current balance, not a row number. With
                                    ' 95,000 and a bill balance uriTeg of 20,000, column 10 shows
                                    ' 115,000.
                                    xlRow1 = (uriData(cnt).urizZan - uriData(cnt).uriNyu + uriData(cnt).uriUri + uriData(cnt).uriZei)
                                    .Cells(xlRow, 8).Value = Format(xlRow1, "###,##0")
                                    .Cells(xlRow, 9).Value = Format(uriData(cnt).uriTeg, "###,##0")
                                    .Cells(xlRow, 10).Value = Format((uriData(cnt).uriTeg + xlRow1), "###,##0")
                                    .Cells(xlRow, 11).Value = uriData(cnt).uriYaku
                                    .Cells(xlRow, 12).Value = zeiName(uriData(cnt).uriZeiKub, False)

                                    ''合計行の枠設定
                                    If cnt = uriData.Count - 1 Then
                                        With .Range(.Cells(xlRow, 1), .Cells(xlRow, 12))
                                            .Borders(8).LineStyle = 1
                                            .Borders(9).LineStyle = 1
                                        End With
                                    End If
                                End If

                                ' Progress is reported for every element, including filtered-out
                                ' ones, so the count runs to uriData.Count.
                                barDisp("売掛管理表", cnt, uriData.Count, Nothing)
                            Next ' ARraylist 格納
                            ''
                            ''ページ設定
                            ''
                            If Not printSetup(xlApp.Worksheets("Sheet1"), "$1:$2", 0, 0) Then
                                errProc("frmUrikake-seiExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                            End If
                            ''Font設定
                            .UsedRange.Font.Size = 10
                            ''
                            '' セルポインタを元に戻す
                            ''
                            .Cells(3, 1).Select()
                            ' A final call with zero counts and the title follows the loop.
                            barDisp(Nothing, 0, 0, "売掛管理表")
                        End If 'uriHeader   
                    End If ''uriFormat           
                End With ''Sheet1
                Cursor.Current = System.Windows.Forms.Cursors.Default
                ' Making Excel visible hands the unsaved workbook to the user.
                .Visible = True
            End With ''xlApp
            Return True

        Catch
            Throw

        Finally
            ' The COM reference is released and a collection forced in Finally, so this runs even
            ' when an exception is rethrown.
            If System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
            xlApp = Nothing
            System.GC.Collect()


        End Try
    End Function
    ''' <summary>
    ''' Sets widths for columns A–L, one per field written by uriHeader and uriExcel.
    ''' </summary>
    Private Function uriFormat(ByVal wsName) As Boolean
        Try
            With wsName
                .Columns("A").ColumnWidth = 10 ''コード
                .Columns("B").ColumnWidth = 24 ''名称
                .Columns("C").ColumnWidth = 10 ''前月繰越
                .Columns("D").ColumnWidth = 10 ''入金額
                .Columns("E").ColumnWidth = 10 ''差引
                .Columns("F").ColumnWidth = 10 ''売上額
                .Columns("G").ColumnWidth = 10 ''消費税
                .Columns("H").ColumnWidth = 10 ''当月残
                .Columns("I").ColumnWidth = 10 ''手形残
                .Columns("J").ColumnWidth = 10 ''債権総額
                .Columns("K").ColumnWidth = 8  ''約定
                .Columns("L").ColumnWidth = 8  ''税通知
            End With ''wsName
            Return True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes the creation date, the title, the selected year and month and the elapsed months on
    ''' row 1, and the twelve column headings on row 2.
    ''' </summary>
    Private Function uriHeader(ByVal wsName) As Boolean
        Try
            With wsName

                ' Today is joined to the text, so A1 holds the date as text.
                wsName.Cells(1, 1).Value = Today & "作成"
                ''
                ''明細見出し
                ''
                With wsName.Range(wsName.Cells(1, 3), wsName.Cells(1, 4))
                    .MergeCells = True
                    ' -4108 is Excel's center alignment; the title is centered across merged
                    ' C1:D1.
                    .HorizontalAlignment = -4108
                    .Value = "売掛管理表"
                End With


                ''
                ''年月表示
                With wsName.Range(wsName.Cells(1, 7), wsName.Cells(1, 7))
                    .Value = cmbNen.Text & "年" & cmbMonth.Text & "月度"
                End With
                With wsName.Range(wsName.Cells(1, 10), wsName.Cells(1, 10))
                    .HorizontalAlignment = -4108
                    ' keiM derives the elapsed-month count from the selected month text.
                    .Value = "(期首より" & keiM(cmbMonth.Text) & "ケ月)"
                End With
                ' Row 2 is centered across A–L and gets a bottom border (index 9) under the
                ' headings.
                With wsName.Range(wsName.Cells(2, 1), wsName.Cells(2, 12))
                    .HorizontalAlignment = -4108
                    .Borders(9).LineStyle = 1
                End With
                wsName.Cells(2, 1).Value = "コード"
                wsName.Cells(2, 2).Value = "得意先名"
                wsName.Cells(2, 3).Value = "前月残高"
                wsName.Cells(2, 4).Value = "入金額"
                wsName.Cells(2, 5).Value = "繰越額"
                wsName.Cells(2, 6).Value = "売上額"
                wsName.Cells(2, 7).Value = "消費税"
                wsName.Cells(2, 8).Value = "当月残高"
                wsName.Cells(2, 9).Value = "未決済手形残"
                wsName.Cells(2, 10).Value = "債権総額"
                wsName.Cells(2, 11).Value = "約定"
                wsName.Cells(2, 12).Value = "税通知"
            End With ''wsName
            Return True

        Catch
            Throw
        End Try
    End Function

    '' 印刷処理
    '' blnPreView-True:プレビュー False:印刷処理
    Private Function uriPrint(ByRef uriData As ArrayList, Optional ByVal blnPreView As Boolean = False) As Boolean
        ' Lays out the report through the report component on frmkanriPrint using the same filter
        ' as Excel. Every component call returns 0 on success, and any nonzero result returns
        ' False at once.
        Dim cnt As Integer = 0
        Dim intMeiCntPut As Integer = 0     ''改頁から見るカウント
        Dim intMeiCnt As Integer = 0        ''改頁時リセット
        Dim intLineCnt As Integer = 0       ''改頁カウンタ
        Dim intRecCnt As Integer = 0
        Dim amount As Long = 0              ''当月残

        ' Computed once and passed to every page header.
        Dim keiMonth As String = keiM(cmbMonth.Text)

        Try
            With frmkanriPrint.管理表AxFBRX.FbReports
                Cursor.Current = Cursors.WaitCursor  ''実行中マーク
                frmkanriPrint.Text = "売掛管理表"    ''プレビュータイトル
                ' The layout file is read from the FBD folder under the application path.
                .FileName = GetAppPath() & "\FBD\" & "URIKAKE.fbd"
                .Title = "売掛管理表プリンタ出力"
                .PaperName = "A4"
                ''（用紙名）()内記載なしの場合デフォルトに設定されているﾌﾟﾘﾝﾀを指定してください。

                intRecCnt = .BeginDoc
                If intRecCnt <> 0 Then
                    Return False
                End If ''BeginDoc

                For cnt = 0 To uriData.Count - 1

                    If uriData(cnt).urizZan <> 0 Or uriData(cnt).uriNyu <> 0 Or
                       uriData(cnt).uriUri <> 0 Or uriData(cnt).uriZei <> 0 Or
                       uriData(cnt).uriTeg <> 0 Or uriData(cnt).uriDataCnt <> 0 Then

                        ' intLineCnt doubles as the page number. It is 0 only before the first
                        ' qualifying row, so page 1 and its header open lazily, and no page is
                        ' started when no row qualifies.
                        If intLineCnt = 0 Then
                            intRecCnt = .NewPage
                            If intRecCnt <> 0 Then Return False    ''NewPage

                            intLineCnt = intLineCnt + 1
                            If Not urikakeHeader(intLineCnt, keiMonth) Then
                                Return False
                            End If 'urikakeHeader
                        End If ''intLineCnt

                        ' intMeiCnt counts rows on the current page. Rows 1–31 leave it at 1–31,
                        ' and the 32nd qualifying row sees 31 > 30 and starts a new page, so each
                        ' page holds 31 rows.
                        If intMeiCnt > 30 Then ''改ページ
                            intRecCnt = .DrawForm
                            If intRecCnt <> 0 Then
                                Return False
                            End If ''DrawForm

                            intRecCnt = .NewPage
                            If intRecCnt <> 0 Then
                                Return False
                            End If ''NewPage 

                            ' Both per-page counters reset with the new page, and the incremented
                            ' page number goes to the header.
                            intLineCnt = intLineCnt + 1
                            intMeiCnt = 0
                            intMeiCntPut = 0
                            If Not urikakeHeader(intLineCnt, keiMonth) Then
                                Return False
                            End If 'urikakeHeader

                        End If ''改ページ   

                        ' intMeiCntPut is the line index within the current page for every field
                        ' of this row.
                        intRecCnt = .setFieldLines(intMeiCntPut, "コード", uriData(cnt).uriCode)
                        intRecCnt = .setFieldLines(intMeiCntPut, "得意先名", uriData(cnt).uriName)
                        intRecCnt = .setFieldLines(intMeiCntPut, "前月繰越額", Format(uriData(cnt).urizZan, "#,##0"))
                        intRecCnt = .setFieldLines(intMeiCntPut, "入金額", Format(uriData(cnt).uriNyu, "#,##0"))
                        intRecCnt = .setFieldLines(intMeiCntPut, "差引金額", Format(uriData(cnt).urizZan - uriData(cnt).uriNyu, "#,##0"))
                        intRecCnt = .setFieldLines(intMeiCntPut, "売上額", Format(uriData(cnt).uriUri, "#,##0"))
                        intRecCnt = .setFieldLines(intMeiCntPut, "消費税", Format(uriData(cnt).uriZei, "#,##0"))
                        ' amount = previous − deposits + sales + tax. Total claims add the bill
                        ' balance, for example 95,000 + 20,000 = 115,000.
                        amount = (uriData(cnt).urizZan - uriData(cnt).uriNyu _
                                  + uriData(cnt).uriUri + uriData(cnt).uriZei)
                        .setFieldLines(intMeiCntPut, "当月残高", Format(amount, "#,##0"))
                        intRecCnt = .setFieldLines(intMeiCntPut, "手形残", Format(uriData(cnt).uriTeg, "#,##0"))
                        intRecCnt = .setFieldLines(intMeiCntPut, "債権総額", Format(amount + uriData(cnt).uriTeg, "#,##0"))
                        intRecCnt = .setFieldLines(intMeiCntPut, "約定", uriData(cnt).uriYaku)
                        intRecCnt = .setFieldLines(intMeiCntPut, "税通知", zeiName(uriData(cnt).uriZeiKub, False))
                        intMeiCntPut = intMeiCntPut + 1
                        intMeiCnt = intMeiCnt + 1

                    End If '' 金額ありの行のみ
                Next
                ' The last page is drawn after the loop, then EndDoc closes the document before
                ' printing or preview.
                intRecCnt = .DrawForm
                If intRecCnt <> 0 Then
                    Return False
                End If '' DrawForm

                intRecCnt = .EndDoc
                If intRecCnt <> 0 Then
                    Return False
                End If '' EndDoc

                If blnPreView Then ''プレビュー実行
                    .Preview()              ''プレビュー実行
                    With frmkanriPrint
                        ' A form must be non-top-level before it can be added as a child control,
                        ' so TopLevel is cleared first. The preview then shows inside MellaVex at
                        ' (30, 30).
                        .TopLevel = False   ''フォームの位置設定
                        .Location = New Point(30, 30)

                        MellaVex.Controls.Add(frmkanriPrint) ''プレビュー表示フォームへの追加
                        .Show()
                        .BringToFront()
                    End With
                Else
                    .Print()
                End If

            End With
            Return True

        Catch
            Throw
        Finally
           
        End Try
    End Function

    ''' <summary>
    ''' Fills the page header fields. The processing date comes from the system clock, while the
    ''' year and month come from the combos, and it runs once per page after NewPage.
    ''' </summary>
    Private Function urikakeHeader(ByVal intPageCnt As Integer, ByVal keiMonth As String) As Boolean
        Dim intRecCnt As Integer = 0

        Try
            With frmkanriPrint.管理表AxFBRX.FbReports
                intRecCnt = .setFieldText("処理年", Now.Year)
                intRecCnt = .setFieldText("処理月", Now.Month)
                intRecCnt = .setFieldText("処理日", Now.Day)

                intRecCnt = .setFieldText("作成年", cmbNen.Text)
                intRecCnt = .setFieldText("作成月", cmbMonth.Text)
                intRecCnt = .setFieldText("経過月", keiMonth)

                intRecCnt = .setFieldText("ページカウンタ", intPageCnt)
            End With

            Return True
        Catch
            Throw
        Finally


        End Try
    End Function
  
    ''' <summary>
    ''' Defines the ten list columns in the order uriDispFunc adds subitems. The widths sum to 740
    ''' pixels inside the 745-pixel list.
    ''' </summary>
    Private Function viewInt() As Boolean
        Try
            With uriView
                .Columns.Clear()                                                    '' Listリセット
                .Width = 745
                .View = View.Details                                                '' 枠
                .LabelEdit = False                                                  '' 見出し編集
                .HideSelection = False                                              '' フォーカス破棄時反転維持
                .AllowColumnReorder = True                                          '' 見出しの並び替え
                .FullRowSelect = True                                               '' 行全体選択
                .GridLines = True                                                   '' 枠線
                .Columns.Add("コード", 70, HorizontalAlignment.Right)          '' Listの桁幅
                .Columns.Add("得意先名", 170, HorizontalAlignment.Left)
                .Columns.Add("前月残", 70, HorizontalAlignment.Right)
                .Columns.Add("入金額", 70, HorizontalAlignment.Right)
                .Columns.Add("差引額", 70, HorizontalAlignment.Right)
                .Columns.Add("売上額", 70, HorizontalAlignment.Right)
                .Columns.Add("消費税", 70, HorizontalAlignment.Right)
                .Columns.Add("当月残", 70, HorizontalAlignment.Right)
                .Columns.Add("約定", 50, HorizontalAlignment.Left)
                .Columns.Add("税", 30, HorizontalAlignment.Center)
            End With ''uriView
            Return True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds the toolbar and attaches handlers at the end. Loading an icon from a missing file
    ''' throws, which jumps to the Catch, so later items and all handlers are left unattached while
    ''' Load continues.
    ''' </summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)
        Try
            With toolStripItemSearch
                .Text = "検索(&S)"
                .Image = New Bitmap(GetAppPath() & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)

            toolStripItemPrint.Text = "印刷(&I)"
            toolStripItemPrintPreView.Text = "プレビュー(&V)"
            With toolStripDropDownPrint
                .Text = "印刷(&P)"
                .Image = New Bitmap(GetAppPath() & "/icons/action_print.gif")
                .DropDownItems.Add(toolStripItemPrint)
                .DropDownItems.Add(toolStripItemPrintPreView)
            End With

            toolStripName.Items.Add(toolStripDropDownPrint)

            With toolStripItemExcel
                .Text = "エクセル(&X)"
                .Image = New Bitmap(GetAppPath() & "/icons/table.gif")
            End With
            toolStripName.Items.Add(toolStripItemExcel)
            toolStripName.Items.Add(toolStripSep)

            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)
            ''イベント定義
            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click '' 検索
            AddHandler toolStripItemPrint.Click, AddressOf toolstripPrintPut_Click '' 印刷ボタン
            AddHandler toolStripItemPrintPreView.Click, AddressOf toolstripPrintPreView_Click '' プレビューボタン
            AddHandler toolStripItemExcel.Click, AddressOf toolstripExcel_Click '' エクセルボタン
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click '' 終了ボタン

        Catch ex As Exception
            errProc("frmUrikake-toolStripMenuSet", ex.ToString)
        End Try
    End Sub
End Class
