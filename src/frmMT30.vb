''' <summary>
''' Maintains FS30 product rows in a Windows Forms screen and prints or previews the full list in
''' Excel. Load builds the toolbar and the ListView columns, then Shown fetches the FS40 and FS49
''' lists once and fills the combos through initClr. The opent/opsyu/opdel radio buttons set the
''' mode that toolstripUpd_Click dispatches on: insSQL, updSQL or delSQL run the SQL, then initClr
''' clears the inputs and the current tab's list is redrawn. Choosing a line in any of the three
''' selTab lists sends that line's text to dataDisp, which loads the row into the edit controls.
''' Selecting the second page of `page` fills printView through viewDisp, and only then is the print
''' drop-down enabled. The shared state is the syArray cache of product rows and the parallel pair
''' FS40ArrayList/FS40IndexArray.
''' </summary>
Public Class frmMT30
    ''' <summary>
    ''' Cache of fetched FS30 rows shared by listDisp, kanalistDisp, bunlistDisp and the exeSQL
    ''' calls; those list methods query again only when it is empty or a refresh is requested.
    ''' viewDisp and sheetPrint declare their own local syArray, so they never touch this cache.
    ''' </summary>
    Dim syArray As New ArrayList   '商品データﾘｽﾄ
    Dim FS40ArrayList As New ArrayList   'FS40データリスト
    ''' <summary>
    ''' Holds the FS40010R code of each FS40ArrayList entry in the same order, so IndexOf on a code
    ''' gives the matching position in FS40ArrayList; it is filled once in frmMT30_Shown.
    ''' </summary>
    Dim FS40IndexArray As New ArrayList   'FS40 idxファイルデータ
    ''' <summary>
    ''' Rows whose FS49010R values fill cmbtana in initClr and tanaDataSet.
    ''' </summary>
    Dim FS49ArrayList As New ArrayList '棚番データ
    ''' <summary>
    ''' The toolbar items are created in code rather than declared WithEvents, so toolStripMenuSet
    ''' attaches their Click handlers with AddHandler, and fs40Exist and Page_Click switch them on
    ''' and off.
    ''' </summary>
    Dim toolStripItemUpd As New ToolStripButton
    Dim toolStripDropDownPrint As New ToolStripDropDownButton
    Dim toolStripItemPrint As New System.Windows.Forms.ToolStripMenuItem
    Dim toolStripItemPrintPreView As New System.Windows.Forms.ToolStripMenuItem
    Dim toolStripItemEnd As New System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Runs after frmMT30_Load, so the combos stay empty until the lists fetched here are available
    ''' to initClr. The flag returned by fetchFS30Int is not checked; with empty lists initClr just
    ''' clears the class and shelf combos.
    ''' </summary>
    Private Sub frmMT30_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim i As Long = 0
        Dim flg As Boolean
        Try

            '分類ｺｰﾄﾞﾃﾞｰﾀｾｯﾄ
            flg = FETCHCLS.fetchFS30Int(FS40ArrayList, FS49ArrayList)

            ' Builds the code index parallel to FS40ArrayList; bunSet and dataCheck depend on both
            ' keeping the same order.
            For i = 0 To FS40ArrayList.Count - 1
                FS40IndexArray.Add(FS40ArrayList.Item(i).FS40010R)
            Next

            ' The screen opens in new-entry mode, and printing stays disabled until the list page
            ' is chosen in Page_Click.
            If initClr() = True Then
                opent.Checked = True
                toolStripDropDownPrint.Enabled = False
            Else
                COMMONMDL.errProc("frmM30_Activate", "初期設定に失敗しました。")
            End If

        Catch ex As Exception
            COMMONMDL.errProc("frmMT30_Activate", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the parts that do not need data: toolbar, mode enabling, text box focus behaviour
    ''' and the ListView columns. frmMT30_Shown then fills in the data.
    ''' </summary>
    Private Sub frmMT30_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            Call toolStripMenuSet(ToolStrip)

            '一覧の存在チェック
            fs40Exist()

            ' Only controls placed directly on each TabPage are visited, so a TextBox inside a
            ' nested panel or group box gets neither the select-all handler nor the empty menu.
            For Each p As TabPage In page.TabPages    'pageは TabPage
                For Each tControl In p.Controls  'パレットのコントロールを取得
                    If TypeOf tControl Is TextBox Then
                        AddHandler CType(tControl, TextBox).GotFocus, AddressOf TextBox_GotFocus
                        'テキストボックスのコンテキストメニュー
                        CType(tControl, TextBox).ContextMenuStrip = New ContextMenuStrip
                    End If
                Next
            Next

            '入力データ印刷の一覧ビュー設定
            If viewInit() = True Then
            Else
                COMMONMDL.errProc("frmMT30_Load", "印刷ビュー設定に失敗しました。")
            End If

        Catch ex As Exception
            COMMONMDL.errProc("frmMT30_Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Page 0 is the edit page: the FS40 check runs again and printing is disabled. Any other page
    ''' rebuilds printView, and the print drop-down is enabled only when viewDisp returns True,
    ''' meaning the FS30 fetch succeeded. The update button stays off there so no edit is saved from
    ''' the list page.
    ''' </summary>
    Private Sub Page_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles page.Click

        Try

            If page.SelectedIndex = 0 Then
                '    フレームの使用、メニューの使用
                fs40Exist()
                toolStripDropDownPrint.Enabled = False
            Else
                toolStripDropDownPrint.Enabled = viewDisp()
                toolStripItemUpd.Enabled = False
            End If

        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-Page_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' In entry mode the code list is only cleared. Otherwise the filter combo of the chosen tab (1
    ''' kana, 2 class) is rebuilt and reset to its first "all" entry. listDisp(True) then fetches
    ''' again in sortKeySetMt30 order.
    ''' </summary>
    Private Sub selTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selTab.Click
        Dim dataStr As String = Nothing

        Try

            If opent.Checked = True Then
                kenlist.Items.Clear()
            Else
                If selTab.SelectedIndex = 1 Then
                    Call kanacmbSet()
                ElseIf selTab.SelectedIndex = 2 Then
                    Call buncmbSet()
                End If
            End If

            If listDisp(True) = True Then
            Else
                COMMONMDL.errProc("frmMT30-selTab_Click", "商品表示に失敗しました。")
            End If

        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-selTab_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Entry mode: return to the code tab and clear the inputs. listDisp(False) leaves kenlist
    ''' empty in this mode, so no existing product can be picked, and txtLock makes sycode editable
    ''' before it takes focus.
    ''' </summary>
    Private Sub opent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opent.Click
        Try
            selTab.SelectedIndex = 0
            If initClr() = True Then
                If listDisp(False) = True Then
                Else
                    COMMONMDL.errProc("frmMT30-opent_Click", "ﾘｽﾄ表示に失敗しました。")
                    Exit Sub
                End If
                If txtLock() = True Then
                    sycode.Focus()
                Else
                    COMMONMDL.errProc("frmMT30-opent_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
                End If
            Else
                COMMONMDL.errProc("frmMT30-opent_Click", "初期化に失敗しました。")
            End If

        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-opent_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Modify mode: the list is fetched fresh so the user picks an existing row, and txtLock makes
    ''' sycode read-only because updSQL uses sycode.Text as the key of the row to update.
    ''' </summary>
    Private Sub opsyu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opsyu.Click
        Try
            selTab.SelectedIndex = 0
            If initClr() = True Then
            Else
                COMMONMDL.errProc("frmMT30-opsyu_Click", "初期化に失敗しました。")
                Exit Sub
            End If
            If listDisp(True) = True Then
                If txtLock() = True Then
                Else
                    COMMONMDL.errProc("frmMT30-opsyu_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
                End If
            Else
                COMMONMDL.errProc("frmMT30-opsyu_Click", "ﾘｽﾄ表示に失敗しました。")
            End If

        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-opsyu_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Delete mode behaves like modify mode, except that listDisp(False) reuses the cached rows
    ''' unless the cache is empty.
    ''' </summary>
    Private Sub opdel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opdel.Click
        Try
            selTab.SelectedIndex = 0
            If initClr() = True Then
            Else
                COMMONMDL.errProc("frmMT30-opdel_Click", "初期化に失敗しました。")
                Exit Sub
            End If
            If listDisp(False) = True Then
                If txtLock() = True Then
                Else
                    COMMONMDL.errProc("frmMT30-opdel_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
                End If
            Else
                COMMONMDL.errProc("frmMT30-opdel_Click", "ﾘｽﾄ表示に失敗しました。")
            End If

        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-opdel_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The kana filter only applies outside entry mode and once an entry is selected. kanacmbSet
    ''' detaches this handler while it refills the combo, so setting SelectedIndex there does not
    ''' start a query.
    ''' </summary>
    Private Sub cmbkana_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbkana.TextChanged
        Try
            If opent.Checked = False Then
                If cmbkana.SelectedIndex <> -1 Then
                    If kanalistDisp(True) = True Then
                    Else
                        COMMONMDL.errProc("frmMT30-cmbkana_TextChanged", "カナ順表示に失敗しました。")
                    End If
                End If
            End If
        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-cmbkana_TextChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the kana filter: buncmbSet detaches this handler during its refill, and a
    ''' real selection re-queries through bunlistDisp(True).
    ''' </summary>
    Private Sub cmbbun_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbbun.TextChanged
        Try
            If opent.Checked = False Then
                If cmbbun.SelectedIndex <> -1 Then
                    If bunlistDisp(True) = True Then
                    Else
                        COMMONMDL.errProc("frmMT30-cmbbun_TextChanged", "分類順表示に失敗しました。")
                    End If
                End If
            End If
        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-cmbbun_TextChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' For a ListBox, Text is the selected item string, the 13-character padded code followed by
    ''' the name, which dataDisp parses back into a code. Focus returns to the list so arrow keys
    ''' keep moving through the rows.
    ''' </summary>
    Private Sub kenlist_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles kenlist.SelectedIndexChanged
        Try
            If kenlist.SelectedIndices.Count > 0 Then
                If dataDisp(kenlist.Text) = True Then
                    kenlist.Focus()
                Else
                    COMMONMDL.errProc("frmMT30-tklist_SelectedIndexChanged", "選択ﾃﾞｰﾀ表示に失敗しました。")
                End If
            End If
        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-kenlist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as kenlist for the kana-ordered list.
    ''' </summary>
    Private Sub kanalist_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles kanalist.SelectedIndexChanged
        Try
            If kanalist.SelectedIndices.Count > 0 Then
                If dataDisp(kanalist.Text) = True Then
                    kanalist.Focus()
                Else
                    COMMONMDL.errProc("frmMT30-kanalist_SelectedIndexChanged", "選択ﾃﾞｰﾀ表示に失敗しました。")
                End If
            End If
        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-kanalist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as kenlist for the class-ordered list.
    ''' </summary>
    Private Sub bunlist_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bunlist.SelectedIndexChanged
        Try
            If bunlist.SelectedIndices.Count > 0 Then
                If dataDisp(bunlist.Text) = True Then
                    bunlist.Focus()
                Else
                    COMMONMDL.errProc("frmMT30-bunlist_SelectedIndexChanged", "選択ﾃﾞｰﾀ表示に失敗しました。")
                End If
            End If
        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-bunlist_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Resets every edit control to its blank default and rebuilds the class, tax, shelf and stock
    ''' combos from the fetched lists. It returns True when it completes; any exception is rethrown
    ''' to the caller's Catch.
    ''' </summary>
    Private Function initClr() As Boolean
        Dim i As Integer = 0
        Dim zeiArray() As String = {}

        Try
            sycode.Text = Nothing

            '分類コードコンボ
            If FS40ArrayList.Count = 0 Then
                cmbbuncode.Items.Clear()
            Else
                ' The filter combos' TextChanged handlers are detached around the refill and
                ' attached again afterwards, so each handler stays attached only once.
                RemoveHandler cmbkana.TextChanged, AddressOf cmbkana_TextChanged
                RemoveHandler cmbbun.TextChanged, AddressOf cmbbun_TextChanged
                With cmbbuncode
                    .Items.Clear()
                    .BeginUpdate()
                    For i = 0 To FS40ArrayList.Count - 1
                        ' Each item is the code padded to 3, a space, then the first 6 characters
                        ' of the name. For code "A1" and name "FoodStuffs" this gives "A1
                        ' FoodSt". dataCheck, insSQL and updSQL recover "A1" by trimming
                        ' Left(text, 3).
                        .Items.Add(Format(FS40ArrayList.Item(i).FS40010R.PadRight(3), "") & " " & Microsoft.VisualBasic.Left(FS40ArrayList.Item(i).FS40020R, 6))
                    Next
                    .EndUpdate()
                End With
                AddHandler cmbkana.TextChanged, AddressOf cmbkana_TextChanged
                AddHandler cmbbun.TextChanged, AddressOf cmbbun_TextChanged
            End If

            syname.Text = Nothing
            furigana.Text = Nothing
            kikaku.Text = Nothing
            tani.Text = Nothing
            ' Assigning the integer 0 puts "0" in the price boxes, so an untouched price still
            ' passes the IsNumeric checks in dataCheck and insSQL.
            uritan.Text = 0
            shitan.Text = 0

            '課税区分コンボ
            zeiArray = New String() {"外税", "内税", "軽減", "非課税"}
            With cmbzei
                .Items.Clear()
                .BeginUpdate()
                For i = LBound(zeiArray) To UBound(zeiArray)
                    .Items.Add(zeiArray(i))
                Next
                .EndUpdate()
                .SelectedIndex = 0
            End With

            '棚番コンボ
            If FS49ArrayList.Count = 0 Then
                cmbtana.Items.Clear()
            Else
                With cmbtana
                    .Items.Clear()
                    .BeginUpdate()
                    For i = 0 To FS49ArrayList.Count - 1
                        .Items.Add(FS49ArrayList.Item(i).FS49010R)
                    Next
                    .EndUpdate()
                End With
            End If

            '在庫区分コンボ
            zeiArray = New String() {"有", "無"}
            With cmbZaiko
                .Items.Clear()
                For i = LBound(zeiArray) To UBound(zeiArray)
                    .Items.Add(zeiArray(i))
                Next
                .SelectedIndex = 0
            End With
            sycode.Focus()
            initClr = True
        Catch ex As Exception
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Fills the list of the current selTab page from syArray. It queries again in sortKeySetMt30
    ''' order only when the cache is empty or bool更新 is True. Items are the code padded to 13 plus
    ''' the name, so code "123" and name "Pen" give "123" followed by ten spaces and "Pen". PadRight
    ''' does not cut a longer code, but dataDisp reads only the first 13 characters.
    ''' </summary>
    Private Function listDisp(Optional ByVal bool更新 As Boolean = False) As Boolean
        Dim sqlstr As String = Nothing
        Dim flg As Boolean
        Dim i As Integer = 0   '商品データ

        Try

            If syArray.Count = 0 Or bool更新 = True Then
                sqlstr = "select * from FS30 order by " & COMMONMDL.sortKeySetMt30()

                flg = FETCHCLS.fetchFS30(sqlstr, syArray)
            End If


            ' In entry mode the code list is always emptied, whatever the cache holds.
            If opent.Checked = True Then
                kenlist.Items.Clear()
            Else
                ' With no rows, only the list of the current tab is cleared; the other two keep
                ' their old items.
                If syArray.Count = 0 Then
                    If selTab.SelectedIndex = 0 Then
                        kenlist.Items.Clear()
                    ElseIf selTab.SelectedIndex = 1 Then
                        kanalist.Items.Clear()
                    Else
                        bunlist.Items.Clear()
                    End If
                Else
                    If selTab.SelectedIndex = 0 Then
                        With kenlist
                            .Items.Clear()
                            .BeginUpdate()
                            For i = 0 To syArray.Count - 1
                                .Items.Add(Format(syArray.Item(i).FS30010R.PadRight(13), "") & syArray.Item(i).FS30030R)
                            Next
                            .EndUpdate()
                            .Focus()
                        End With
                    ElseIf selTab.SelectedIndex = 1 Then
                        ' Calling kanacmbSet or buncmbSet here resets the filter combo to "all",
                        ' matching the unfiltered rows being listed.
                        kanacmbSet()
                        With kanalist
                            .Items.Clear()
                            .BeginUpdate()
                            For i = 0 To syArray.Count - 1
                                .Items.Add(Format(syArray.Item(i).FS30010R.PadRight(13), "") & syArray.Item(i).FS30030R)
                            Next
                            .EndUpdate()
                            .Focus()
                        End With
                    Else
                        buncmbSet()
                        With bunlist
                            .Items.Clear()
                            .BeginUpdate()
                            For i = 0 To syArray.Count - 1
                                .Items.Add(Format(syArray.Item(i).FS30010R.PadRight(13), "") & syArray.Item(i).FS30030R)
                            Next
                            .EndUpdate()
                            .Focus()
                        End With
                    End If
                End If
            End If
            listDisp = True

        Catch ex As Exception
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Loads one product into the edit controls from a list line. The code is the line's first 13
    ''' characters, trimmed. Each combo is rebuilt so the row's own value is first and selected, and
    ''' the remaining choices follow. The function returns True unless an exception is rethrown,
    ''' even when the fetch flag is False.
    ''' </summary>
    Private Function dataDisp(ByVal listData As String) As Boolean
        Dim itemArray As New ArrayList    '商品データ用配列
        Dim sqlstr As String = Nothing    'SQLデータ用
        Dim flg As Boolean                'データ取得用フラグ
        Dim i As Integer = 0              '商品データ

        Try


            ' Doubling single quotes keeps a code such as O'NEIL inside the SQL literal.
            sqlstr = "select * from FS30 where FS30010 = '" & _
                    Replace(Trim(Microsoft.VisualBasic.Left(listData, 13)), "'", "''") & "'"

            '商品データ取得
            flg = FETCHCLS.fetchFS30(sqlstr, itemArray)

            ' When the fetch fails, the message is raised and the edit controls keep whatever they
            ' showed before.
            If flg = False Then
                COMMONMDL.errProc("frmMT30-dataDisp", "表示ﾃﾞｰﾀ取得に失敗しました。")
            Else

                '商品コードの表示
                sycode.Text = itemArray(0).FS30010R

                '分類コードコンボのセット
                flg = bunSet(Trim(itemArray(0).FS30020R))
                If flg = True Then
                Else
                    COMMONMDL.errProc("frmMT30-dataDisp", "分類ｾｯﾄに失敗しました。")
                End If

                '分類名　商品名　フリガナ　規格　単位　単価の表示
                syname.Text = itemArray(0).FS30030R
                furigana.Text = itemArray(0).FS30040R
                kikaku.Text = itemArray(0).FS30050R
                tani.Text = itemArray(0).FS30060R
                ' The format pads to width 8 with two decimals, so 1234.5 shows as " 1234.50" with
                ' one leading space.
                uritan.Text = String.Format("{0,8:#####0.00}", itemArray(0).FS30070R)
                shitan.Text = String.Format("{0,8:#####0.00}", itemArray(0).FS30080R)

                '課税区分コンボのセット
                flg = zeiDataSet(itemArray(0).FS30100R)
                If flg = True Then

                    '棚番コンボのセット
                    flg = tanaDataSet(itemArray(0).FS30110R)
                    If flg = True Then

                        '在庫有無コンボのセット
                        flg = zaikoDataSet(itemArray(0).FS30120R)
                        If flg = True Then
                        Else
                            COMMONMDL.errProc("frmMT30-dataDisp", "在庫有無の表示に失敗しました。")
                        End If
                    Else
                        COMMONMDL.errProc("frmMT30-dataDisp", "棚番の表示に失敗しました。")
                    End If
                Else
                    COMMONMDL.errProc("clsfrmMt30-dataDisp", "課税区分の表示に失敗しました。")
                End If
            End If
            dataDisp = True

        Catch ex As Exception
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Lists products whose FS30040 reading falls in the chosen kana band. Entry 0 lists everything
    ''' ordered by reading. For entry n, the lower bound is the first character of the combo text
    ''' and the upper bound is kanaArray(n - 1), which is excluded. For example, entry 2 "カ～コ迄"
    ''' gives between 'カ' and 'サ' and &lt;&gt; 'サ', and entry 1 gives between 'ア' and 'カ'.
    ''' </summary>
    Private Function kanalistDisp(Optional ByVal bool更新 As Boolean = False) As Boolean
        Dim sqlstr As String = Nothing
        Dim flg As Boolean         '（取得フラグ等）
        Dim i As Integer = 0       '商品データ
        Dim kanaArray() As String  'カナ用

        Try
            ' kanaArray must stay in step with the entries built in kanacmbSet: entry n uses the
            ' start of band n + 1 as its upper bound, and the last entry uses "ン".
            kanaArray = New String() {"カ", "サ", "タ", "ナ", "ハ", "マ", "ヤ", "ラ", "ワ", "ン"}

            If cmbkana.SelectedIndex <> -1 Then

                If cmbkana.SelectedIndex = 0 Then
                    sqlstr += "select * from FS30"
                    sqlstr += " order by FS30040"
                Else
                    sqlstr += "select * from FS30 where FS30040 between "
                    sqlstr += "'" & Microsoft.VisualBasic.Left(cmbkana.Text, 1) & "'"
                    sqlstr += " and '" & kanaArray(cmbkana.SelectedIndex - 1) & "'"
                    sqlstr += " and FS30040 <> '" & kanaArray(cmbkana.SelectedIndex - 1) & "'"
                    sqlstr += " order by FS30040,FS30010"
                End If

                ' With bool更新 False and a filled cache, the query built above is not run and the
                ' list shows the rows already in syArray.
                If syArray.Count = 0 Or bool更新 = True Then
                    flg = FETCHCLS.fetchFS30(sqlstr, syArray)
                End If

                If syArray.Count = 0 Then
                    kanalist.Items.Clear()
                Else

                    With kanalist
                        .Items.Clear()
                        .BeginUpdate()
                        For i = 0 To syArray.Count - 1
                            '「商品コード」と「商品名」の表示
                            .Items.Add(String.Format(syArray.Item(i).FS30010R.PadRight(13)) & syArray.Item(i).FS30030R)
                        Next
                        .EndUpdate()
                        .Focus()
                    End With


                End If
            End If

            kanalistDisp = True

        Catch ex As Exception
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Lists products for the class chosen in cmbbun. Entry 0 lists everything ordered by class
    ''' code. Any other entry matches FS30020 exactly against the trimmed first 3 characters of the
    ''' combo text, so "A1 FoodStuffs" filters on "A1", relying on the PadRight(3) layout built in
    ''' buncmbSet.
    ''' </summary>
    Private Function bunlistDisp(Optional ByVal bool更新 As Boolean = False) As Boolean
        Dim sqlstr As String = Nothing
        Dim flg As Boolean           '（取得フラグ等）
        Dim i As Integer = 0         '商品データ

        Try
            If cmbbun.SelectedIndex <> -1 Then
                If cmbbun.SelectedIndex = 0 Then
                    sqlstr += "select * from FS30"
                    sqlstr += " order by FS30020"
                Else
                    sqlstr += "select * from FS30 where FS30020 = "
                    sqlstr += "'" & Trim(Microsoft.VisualBasic.Left(cmbbun.Text, 3)) & "'"
                    sqlstr += " order by FS30020,FS30010"
                End If

                ' As in kanalistDisp, the query runs only when the cache is empty or a refresh is
                ' forced.
                If syArray.Count = 0 Or bool更新 = True Then
                    flg = FETCHCLS.fetchFS30(sqlstr, syArray)
                End If
                If syArray.Count = 0 Then
                    bunlist.Items.Clear()
                Else
                    With bunlist
                        .Items.Clear()
                        .BeginUpdate()
                        For i = 0 To syArray.Count - 1
                            '「商品コード」と「商品名」の表示
                            .Items.Add(String.Format(syArray.Item(i).FS30010R.PadRight(13)) & syArray.Item(i).FS30030R)
                        Next
                        .EndUpdate()
                        .Focus()
                    End With

                End If
            End If

            bunlistDisp = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds cmbbuncode so the product's own class comes first and is selected, followed by
    ''' every other FS40 class. The first entry has no extra space after the padded code while the
    ''' others do, but Left(text, 3) yields the code from both forms. If the code is not in
    ''' FS40IndexArray, no entry is added for it and index 0 selects the first other class.
    ''' </summary>
    Private Function bunSet(ByVal buncode As String) As Boolean
        Dim i As Integer = 0
        Dim idx As Long = 0

        Try
            With cmbbuncode
                .Items.Clear()
                '分類ｺｰﾄﾞの検索
                idx = FS40IndexArray.IndexOf(buncode)
                '分類ｺｰﾄﾞが見つかった時
                If idx <> -1 Then
                    .Items.Add(buncode.PadRight(3) & Microsoft.VisualBasic.Left(FS40ArrayList.Item(idx).FS40020R, 6))
                End If
                '他の分類コード
                If FS40ArrayList.Count <> 0 Then
                    For i = 0 To FS40ArrayList.Count - 1
                        If FS40ArrayList.Item(i).FS40010R <> buncode Then
                            .Items.Add(FS40ArrayList.Item(i).FS40010R.PadRight(3) & " " & Microsoft.VisualBasic.Left(FS40ArrayList.Item(i).FS40020R, 6))
                        End If
                    Next
                End If
                .SelectedIndex = 0
            End With
            bunSet = True

        Catch ex As Exception
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Converts a tax name to the stored code, which is its position + 1 as text: "外税" gives "1"
    ''' and "軽減" gives "3". Any other text, such as a raw value added by zeiDataSet, gives a single
    ''' space.
    ''' </summary>
    Private Function zSet(ByVal zData As String) As String
        Dim zeiArray() As String = {}  '（税名称用）
        Dim i As Integer = 0           '（ｶｳﾝﾀ）

        Try
            zeiArray = New String() {"外税", "内税", "軽減", "非課税"}
            For i = LBound(zeiArray) To UBound(zeiArray)
                If zeiArray(i) = zData Then
                    ' With a String on one side, + adds numerically, so CStr(2) + 1 is 3, which
                    ' the String return type turns into "3".
                    zSet = CStr(i) + 1
                    Exit Function
                End If
            Next
            zSet = " "
        Catch ex As Exception
            Throw
        End Try
    End Function

    '課税区分のデータセット
    Private Function zeiDataSet(ByVal zeiCode As String) As Boolean
        Dim zeiArray() As String = {}  '（課税区分用）
        Dim i As Integer = 0        '（ｶｳﾝﾀ）


        Try
            ' The result is set to True up front, so only a rethrown exception reports a problem.
            zeiDataSet = True

            '（初期化）
            zeiArray = New String() {"外税", "内税", "軽減", "非課税"}

            ' Puts the row's tax value first and selects it. A numeric code is shown through
            ' SyzeiName and followed by the other three names. A non-numeric value, such as a
            ' blank, is added as it is and followed by all four names, so saving it unchanged
            ' stores zSet's " ".
            With cmbzei
                '（コンボを全部消す）
                .Items.Clear()

                '1～3まで外税等の名称が入る
                If IsNumeric(zeiCode) Then
                    '元のデータ
                    .Items.Add(COMMONMDL.SyzeiName(zeiCode))
                    ' Entries equal to the name from SyzeiName are skipped to avoid a duplicate;
                    ' if that name is not one of the four, all four follow it.
                    For i = LBound(zeiArray) To UBound(zeiArray)
                        If zeiArray(i) <> COMMONMDL.SyzeiName(zeiCode) Then
                            .Items.Add(zeiArray(i))
                        End If
                    Next
                Else
                    .Items.Add(zeiCode)
                    For i = LBound(zeiArray) To UBound(zeiArray)
                        .Items.Add(zeiArray(i))
                    Next
                End If

                .SelectedIndex = 0
            End With

        Catch ex As Exception
            Throw
        End Try
    End Function

    '棚番号データセット
    Private Function tanaDataSet(ByVal tana As String) As Boolean
        Dim idx As Integer = 0

        Try

            ' With no FS49 rows, cmbtana is left as initClr left it. Otherwise the row's shelf
            ' value comes first even if it is not in FS49, and FS49 entries equal to it are
            ' skipped so it appears only once.
            If FS49ArrayList.Count <> 0 Then

                With cmbtana
                    .Items.Clear()
                    .Items.Add(tana)
                    For idx = 0 To FS49ArrayList.Count - 1
                        If FS49ArrayList.Item(idx).FS49010R <> tana Then   '元のデータ以外
                            .Items.Add(FS49ArrayList.Item(idx).FS49010R)
                        End If
                    Next
                    .SelectedIndex = 0
                End With

            End If

            tanaDataSet = True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Converts a stock name to its stored code: "有" gives "1", "無" gives "2", and anything else a
    ''' single space (same numeric + trick as zSet).
    ''' </summary>
    Private Function zaikoSet(ByVal zaikoData As String) As String
        Dim zaikoArray() As String = {}  '（在庫区分名称用）
        Dim i As Integer = 0           '（ｶｳﾝﾀ）

        Try
            zaikoArray = New String() {"有", "無"}
            For i = LBound(zaikoArray) To UBound(zaikoArray)
                If zaikoArray(i) = zaikoData Then
                    zaikoSet = CStr(i) + 1
                    Exit Function
                End If
            Next
            zaikoSet = " "
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reverses zaikoSet for display: "1" gives "有", "2" gives "無", and any other value gives
    ''' Nothing, which appears as an empty cell.
    ''' </summary>
    Private Function zaikoName(ByVal strZaiko As String) As String
        Try
            zaikoName = Nothing
            '在庫管理区分マスタ('1')　有
            If strZaiko = "1" Then
                zaikoName = "有"
                Exit Function
                '在庫管理区分マスタ('2')　無
            ElseIf strZaiko = "2" Then
                zaikoName = "無"
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Puts the row's stock value first and selects it. A numeric code is a 1-based position, so
    ''' "2" lists "無" then "有". A numeric value other than 1 or 2 indexes outside the array and the
    ''' exception is rethrown. A non-numeric value lists both choices in their normal order.
    ''' </summary>
    Private Function zaikoDataSet(ByVal zaiCode As String) As Boolean
        Dim zaiArray() As String = {}
        Dim i As Integer = 0        '（ｶｳﾝﾀ）

        Try
            zaikoDataSet = True

            '（初期化）
            zaiArray = New String() {"有", "無"}

            With cmbZaiko
                '（コンボを全部消す）
                .Items.Clear()

                If IsNumeric(zaiCode) Then
                    '元のデータ
                    .Items.Add(zaiArray(CInt(zaiCode) - 1))
                    '元のデータ以外
                    For i = LBound(zaiArray) To UBound(zaiArray)
                        If zaiArray(i) <> zaiArray(CInt(zaiCode) - 1) Then
                            .Items.Add(zaiArray(i))
                        End If
                    Next
                Else
                    '全件データがない場合用
                    For i = LBound(zaiArray) To UBound(zaiArray)
                        .Items.Add(zaiArray(i))
                    Next
                End If
                .SelectedIndex = 0
            End With

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' In modify and delete modes the product code is locked and skipped by Tab, because it
    ''' identifies the row in updSQL and delSQL. In entry mode it is editable.
    ''' </summary>
    Private Function txtLock() As Boolean

        Try
            If opsyu.Checked = True Or opdel.Checked Then
                With sycode
                    .ReadOnly = True
                    .TabStop = False
                End With

            Else
                With sycode
                    .ReadOnly = False
                    .TabStop = True
                End With
            End If
            txtLock = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the message for the first failed check, in the order code, class selected, class
    ''' known, name, furigana, cost price. It returns Nothing when all checks pass. Only shitan is
    ''' tested here; insSQL and updSQL also require uritan to be numeric and return False otherwise.
    ''' </summary>
    Private Function dataCheck() As String
        Dim check As String = Nothing   '（ﾁｪｯｸ用文字列）
        Dim idx As Long = 0             '（返り値用）

        Try

            '商品コードの入力がない場合
            If sycode.Text = Nothing Then
                check = "商品ｺｰﾄﾞが入力されていません"

                '分類コードの選択されていない場合
            ElseIf cmbbuncode.SelectedIndex = -1 Then
                check = "分類が選択されていません"

            Else
                ' The trimmed first three characters of the combo text must be a known FS40 code;
                ' a class removed since the lists were fetched is not in the index and fails here.
                idx = FS40IndexArray.IndexOf(Trim(Microsoft.VisualBasic.Left(cmbbuncode.Text, 3)))
                If idx = -1 Then

                    '分類ｺｰﾄﾞ・分類名の入力がない場合
                    check = "分類が登録されていません"

                ElseIf syname.Text = Nothing Then
                    check = "商品名が入力されていません"

                    '分類名（フリガナ）の入力がない場合
                ElseIf furigana.Text = Nothing Then
                    check = "フリガナが入力されていません"

                    '仕入単価が数値でない場合
                ElseIf Not IsNumeric(shitan.Text) Then
                    check = "数値を入力して下さい"

                End If
            End If
            dataCheck = check
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Adds a new FS30 row from the edit controls. Both prices must be numeric or it returns False
    ''' before any SQL is sent. Text values pass through cvInpData and spaceSet, furigana is
    ''' converted to katakana, FS30090 is fixed at 0 and FS30130 at a single space. After success
    ''' initClr clears the form; the list is not redrawn, since entry mode keeps kenlist empty.
    ''' </summary>
    Private Function insSQL() As Boolean
        Dim sqlstr As String = Nothing
        Try
            ' The result is True by default; only the two early Return False exits change it.
            insSQL = True
            If Not IsNumeric(uritan.Text) Or Not IsNumeric(shitan.Text) Then
                Return False
            End If
            sqlstr += "insert into FS30(FS30010,FS30020,FS30030,FS30040,FS30050,FS30060,"
            sqlstr += "FS30070,FS30080,FS30090,FS30100,FS30110,FS30120,FS30130) values ("

            sqlstr += "'" & Trim(COMMONMDL.cvInpData(sycode.Text)) & "',"
            sqlstr += "'" & Trim(Microsoft.VisualBasic.Left(cmbbuncode.Text, 3)) & "',"
            sqlstr += "'" & COMMONMDL.spaceSet(COMMONMDL.cvInpData(syname.Text)) & "',"
            sqlstr += "'" & COMMONMDL.spaceSet(StrConv(COMMONMDL.cvInpData(furigana.Text), VbStrConv.Katakana)) & "',"
            sqlstr += "'" & COMMONMDL.spaceSet(COMMONMDL.cvInpData(kikaku.Text)) & "',"
            sqlstr += "'" & COMMONMDL.spaceSet(COMMONMDL.cvInpData(tani.Text)) & "',"
            ' CDec parses the text, and ToString with InvariantCulture always writes "." as the
            ' decimal separator, so 1234.5 goes into the SQL as 1234.5.
            sqlstr += CDec(uritan.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            sqlstr += CDec(shitan.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            sqlstr += 0 & ","
            ' The tax and stock combo texts are stored as codes through zSet and zaikoSet, so a
            ' name outside their lists is saved as a single space.
            sqlstr += "'" & zSet(cmbzei.Text) & "',"
            sqlstr += "'" & COMMONMDL.spaceSet(COMMONMDL.cvInpData(cmbtana.Text)) & "',"
            sqlstr += "'" & zaikoSet(cmbZaiko.Text) & "',"
            sqlstr += "' ')"

            If FETCHCLS.exeSQL(sqlstr, "FS30", syArray) Then
            Else
                Return False  ''-----------------------------------異常終了
            End If

            If initClr() = True Then
            Else
                COMMONMDL.errProc("frmMT30-insSQL", "初期化に失敗しました。")
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rewrites every column except the key FS30010 and the two columns fixed by insSQL. The row is
    ''' found by sycode.Text with quotes doubled and without trimming. Unlike insSQL, the name and
    ''' furigana are not passed through spaceSet. After success the change is copied into any open
    ''' slip form, the inputs are cleared and the current tab's list is redrawn from syArray.
    ''' </summary>
    Private Function updSQL() As Boolean
        Dim sqlstr As String = Nothing

        Try
            ' Same numeric guard on both prices as insSQL.
            If Not IsNumeric(uritan.Text) Or Not IsNumeric(shitan.Text) Then
                Return False
            End If

            sqlstr += "update FS30 set FS30020 = '" & Trim(Microsoft.VisualBasic.Left(cmbbuncode.Text, 3)) & "',"
            sqlstr += "FS30030 = '" & COMMONMDL.cvInpData(syname.Text) & "',"
            sqlstr += "FS30040 = '" & StrConv(COMMONMDL.cvInpData(furigana.Text), VbStrConv.Katakana) & "',"
            sqlstr += "FS30050 = '" & COMMONMDL.spaceSet(COMMONMDL.cvInpData(kikaku.Text)) & "',"
            sqlstr += "FS30060 = '" & COMMONMDL.spaceSet(COMMONMDL.cvInpData(tani.Text)) & "',"
            sqlstr += "FS30070 = " & CDec(uritan.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            sqlstr += "FS30080 = " & CDec(shitan.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            sqlstr += "FS30100 = '" & zSet(cmbzei.Text) & "',"
            sqlstr += "FS30110 = '" & COMMONMDL.spaceSet(COMMONMDL.cvInpData(cmbtana.Text)) & "',"
            sqlstr += "FS30120 = '" & zaikoSet(cmbZaiko.Text) & "'"
            sqlstr += " where FS30010 = '" & Replace(sycode.Text, "'", "''") & "'"

            If FETCHCLS.exeSQL(sqlstr, "FS30", syArray) Then
            Else
                Return False  ''-----------------------------------異常終了
            End If

            ' inUpdate must run before initClr, since it reads sycode, syname, kikaku, tani and
            ' cmbtana, which initClr clears.
            If inUpdate() = True Then
                If initClr() = True Then
                    If selTab.SelectedIndex = 0 Then
                        ' listDisp(False) and the other two list methods query again only if
                        ' syArray is empty, so the redrawn list shows whatever syArray holds after
                        ' exeSQL.
                        If listDisp(False) = True Then
                        Else
                            COMMONMDL.errProc("frmMT30-updSQL", "コード順表示に失敗しました。")
                        End If
                    ElseIf selTab.SelectedIndex = 1 Then
                        If kanalistDisp(False) = True Then
                        Else
                            COMMONMDL.errProc("frmMT30-updSQL", "カナ順表示に失敗しました。")
                        End If
                    ElseIf selTab.SelectedIndex = 2 Then
                        If bunlistDisp(False) = True Then
                        Else
                            COMMONMDL.errProc("frmMT30-updSQL", "担当者順表示に失敗しました。")
                        End If
                    End If
                Else
                    COMMONMDL.errProc("frmMT30-udpSQL", "初期化に失敗しました。")
                End If
            Else
                COMMONMDL.errProc("frmMT30-udpSQL", "伝票更新に失敗しました。")
            End If
            updSQL = True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Deletes the row keyed by sycode.Text, then clears the inputs and redraws the current tab's
    ''' list the same way as updSQL, without calling inUpdate. toolstripUpd_Click runs the FS50 and
    ''' FZ60 checks and the confirmation before calling this.
    ''' </summary>
    Private Function delSQL() As Boolean
        Dim sqlstr As String = Nothing

        Try
            sqlstr += "delete from FS30 where FS30010 = '" & Replace(sycode.Text, "'", "''") & "'"

            If FETCHCLS.exeSQL(sqlstr, "FS30", syArray) Then
                If initClr() = True Then
                    If selTab.SelectedIndex = 0 Then
                        If listDisp(False) = True Then
                        Else
                            COMMONMDL.errProc("frmMT30-updSQL", "コード順表示に失敗しました。")
                        End If
                    ElseIf selTab.SelectedIndex = 1 Then
                        If kanalistDisp(False) = True Then
                        Else
                            COMMONMDL.errProc("frmMT30-updSQL", "カナ順表示に失敗しました。")
                        End If
                    ElseIf selTab.SelectedIndex = 2 Then
                        If bunlistDisp(False) = True Then
                        Else
                            COMMONMDL.errProc("frmMT30-updSQL", "分類順表示に失敗しました。")
                        End If
                    End If
                Else
                    COMMONMDL.errProc("frmMT30-delSQL", "初期化に失敗しました。")
                End If
            Else
                Return False  ''-----------------------------------異常終了
            End If

            delSQL = True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills printView with every product fetched fresh in sortKeySetMt30 order. Each row gets 11
    ''' columns in viewInit's order, and the class column shows the code padded to 3 plus the full
    ''' FS40 name. It returns False only when the FS30 fetch fails, which keeps printing disabled in
    ''' Page_Click.
    ''' </summary>
    Private Function viewDisp() As Boolean

        Dim sqlstr As String = Nothing       '（取得データ）
        Dim bunArray As New ArrayList        '（分類データ）
        Dim syArray As New ArrayList         '（商品データ）
        Dim i As Integer = 0                 '（ｶｳﾝﾀ）
        Dim kenArray As New ArrayList        '（コードデータ）
        Dim kenCnt As Long = 0               '（件数）
        Dim lngBun As Long = 0               'bunArray用

        Dim listViewItemObj As ListViewItem  '（リストビューのアイテム）

        Try
            sqlstr = "select * from FS30 order by " & COMMONMDL.sortKeySetMt30()
            '商品データの取得
            If FETCHCLS.fetchFS30(sqlstr, syArray) Then
            Else
                viewDisp = False
                Exit Function
            End If

            sqlstr = Nothing
            ' If this fetch fails, kenArray stays empty and every row shows only its bare class
            ' code.
            sqlstr = "select * from FS40 order by FS40010"
            '分類コードデータの取得
            If FETCHCLS.fetchFS40(sqlstr, bunArray) Then
                For lngBun = 0 To bunArray.Count - 1
                    '商品検索用配列
                    kenArray.Add(bunArray.Item(lngBun).FS40010R)
                Next
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor  'カーソルをビジー状態にする

            '一覧ビューのセット
            With printView
                .Items.Clear()   '一覧ビューをクリア
                For i = 0 To syArray.Count - 1
                    listViewItemObj = New ListViewItem  '新規のアイテムセット
                    listViewItemObj.Text = syArray.Item(i).FS30010R   '商品コードは表示
                    listViewItemObj.SubItems.Add(syArray.Item(i).FS30030R)  '商品名
                    listViewItemObj.SubItems.Add(syArray.Item(i).FS30040R)  'フリガナ

                    ' kenArray holds the FS40 codes in the order of bunArray, so the index found
                    ' here also selects the row in bunArray that holds the name.
                    kenCnt = kenArray.IndexOf(syArray.Item(i).FS30020R)
                    If kenCnt <> -1 Then
                        listViewItemObj.SubItems.Add(syArray.Item(i).FS30020R.PadRight(3) & bunArray.Item(kenCnt).FS40020R)
                    Else
                        listViewItemObj.SubItems.Add(syArray.Item(i).FS30020R & "")
                    End If

                    listViewItemObj.SubItems.Add(syArray.Item(i).FS30050R)  '規格
                    listViewItemObj.SubItems.Add(syArray.Item(i).FS30060R)  '単位
                    ' The pattern gives at least one integer digit and exactly two decimals: 5
                    ' shows as "5.00" and 1234.567 as "1234.57".
                    listViewItemObj.SubItems.Add(Format(syArray.Item(i).FS30070R, "#####0.00"))  '売上単価
                    listViewItemObj.SubItems.Add(Format(syArray.Item(i).FS30080R, "#####0.00"))  '仕入原価

                    '軽減対応。list.syzeiだと古いデータが参照できないので最新にする。
                    listViewItemObj.SubItems.Add(COMMONMDL.SyzeiName(syArray.Item(i).FS30100R))        '税

                    listViewItemObj.SubItems.Add(syArray.Item(i).FS30110R)  '棚番
                    listViewItemObj.SubItems.Add(zaikoName(syArray.Item(i).FS30120R))  '在庫有無
                    .Items.Add(listViewItemObj)
                Next

                ' The view is 699 wide when there are more than 17 rows and 685 otherwise, the
                ' width viewInit sets.
                If syArray.Count > 17 Then
                    .Width = 699
                Else
                    .Width = 685
                End If
                .Select()
            End With
            System.Windows.Forms.Cursor.Current = Cursors.Default  'カーソルを元に戻す
            viewDisp = True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes every product to a new Excel workbook through late-bound COM, with the date in A1, a
    ''' merged title in C1:D1, a 12-column header in row 2 and data from row 3. With previewFlag
    ''' True it also opens print preview. When the fetch flag is False only a message box appears,
    ''' and the function still returns True.
    ''' </summary>
    Private Function sheetPrint(Optional ByVal previewFlag As Boolean = False) As Boolean
        Dim sqlstr As String = Nothing       '（取得データ）
        Dim syArray As New ArrayList         '（商品データ）
        Dim ObjBook As Object = New Object   'Excelアプリケーション
        Dim i As Integer = 0                 '（ｶｳﾝﾀ）

        Try
            sqlstr = "select * from FS30 order by " & COMMONMDL.sortKeySetMt30()
            '抽出用データ配列
            If FETCHCLS.fetchFS30(sqlstr, syArray) = False Then
                MsgBox("印刷データがありません", MsgBoxStyle.Exclamation, "商品作成")
            Else

                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor  'カーソルをビジー状態にする
                ' CreateObject needs Excel to be installed and registered; otherwise it throws and
                ' the exception reaches the caller's Catch.
                ObjBook = CreateObject("Excel.Application")

                With ObjBook
                    .Workbooks.Add()   'ブックの追加
                    With .Worksheets("Sheet1")    '指定した名前から始まるシートを選択
                        .Select()       '　シートのアクティブ化
                        .Cells(1, 1).Value = Date.Today    '出力日
                        With .Range(.Cells(1, 3), .Cells(1, 4))
                            .MergeCells = True
                            .HorizontalAlignment = -4108
                            .Value = "商品一覧"
                        End With
                        With .Range(.Cells(2, 1), .Cells(2, 12))
                            .HorizontalAlignment = -4108
                            .Borders(8).LineStyle = 1
                            .Borders(9).LineStyle = 1
                        End With

                        .Cells(2, 1).Value = "ｺｰﾄﾞ"
                        .Cells(2, 2).Value = "商品名"
                        .Cells(2, 3).Value = "フリガナ"
                        .Cells(2, 4).Value = "分類C"
                        .Cells(2, 5).Value = "分類名"
                        .Cells(2, 6).Value = "規格"
                        .Cells(2, 7).Value = "単位"
                        .Cells(2, 8).Value = "売上単価"
                        .Cells(2, 9).Value = "仕入原価"
                        .Cells(2, 10).Value = "税"
                        .Cells(2, 11).Value = "棚番"
                        .Cells(2, 12).Value = "在庫"
                        For i = 0 To syArray.Count - 1
                            ' Text format "@" is set before each value is written, so codes such
                            ' as "007" stay text and keep their leading zeros instead of becoming
                            ' numbers; columns 4 and 11 get the same treatment.
                            .Cells(i + 3, 1).NumberFormat = "@"
                            .Cells(i + 3, 1).Value = syArray.Item(i).FS30010R  'ｺｰﾄﾞ
                            .Cells(i + 3, 2).Value = syArray.Item(i).FS30030R  '商品名
                            .Cells(i + 3, 3).Value = syArray.Item(i).FS30040R  'フリガナ
                            .Cells(i + 3, 4).NumberFormat = "@"
                            .Cells(i + 3, 4).Value = syArray.Item(i).FS30020R  '分類コード

                            sqlstr = Nothing
                            ' Each product row runs its own FS40 lookup for the class name, so the
                            ' number of queries grows with the number of products.
                            sqlstr = "select FS40020 as itemName from FS40 where FS40010 = " & "'" & syArray.Item(i).FS30020R & "'"

                            .Cells(i + 3, 5).Value = FETCHCLS.NameSet(sqlstr)

                            .Cells(i + 3, 6).Value = syArray.Item(i).FS30050R   '規格
                            .Cells(i + 3, 7).Value = syArray.Item(i).FS30060R   '単位
                            .Cells(i + 3, 8).Value = String.Format(syArray.Item(i).FS30070R, "#####0.00")   '売上単価
                            .Cells(i + 3, 9).Value = String.Format(syArray.Item(i).FS30080R, "#####0.00")   '仕入単価

                            '軽減対応。list.syzeiだと古いデータが参照できないので最新にする。
                            .Cells(i + 3, 10).Value = COMMONMDL.SyzeiName(syArray.Item(i).FS30100R)            '税

                            .Cells(i + 3, 11).NumberFormat = "@"
                            .Cells(i + 3, 11).Value = syArray.Item(i).FS30110R  '棚番
                            .Cells(i + 3, 12).Value = zaikoName(syArray.Item(i).FS30120R)  '在庫有無

                            Call COMMONMDL.barDisp("商品一覧", i, syArray.Count, Nothing)
                        Next

                        ' printSetup receives the sheet and "$1:$2", the title and header rows.
                        If COMMONMDL.printSetup(ObjBook.Worksheets("Sheet1"), "$1:$2", 0, 0) = True Then
                        Else
                            COMMONMDL.errProc("frmMT30-sheetPrint", "ﾍﾟｰｼﾞ設定に失敗しました。")
                        End If

                        With .UsedRange           '「データのあるセル範囲を参照
                            .Font.Size = 10       'フォントのスタイルをセット
                            .EntireColumn.AutoFit()  '列幅の自動調整
                        End With
                        .Cells(3, 1).Select()               '最初のセルが選択された状態にする
                        Call COMMONMDL.barDisp(Nothing, 0, 0, "商品一覧")   'バーを消す
                    End With

                    ' Excel is made visible and left open with the workbook for the user. The
                    ' release below drops only this program's COM reference to the application.
                    .Visible = True
                    If previewFlag = True Then   'ﾌﾟﾚﾋﾞｭｰ選択時
                        .ActiveSheet.PrintPreview()
                    End If
                    System.Windows.Forms.Cursor.Current = Cursors.Default  'カーソルを元に戻す
                End With
                ' ReleaseComObject, setting the variable to Nothing and GC.Collect let the COM
                ' reference go now rather than at some later collection.
                If System.Runtime.InteropServices.Marshal.IsComObject(ObjBook) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(ObjBook)
                ObjBook = Nothing  'オブジェクトを開放
                System.GC.Collect()
            End If

            sheetPrint = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Updates any open slip-entry form to match the edited product. For each of the ten numbered
    ''' sales lines and ten purchase lines whose code box equals sycode, it overwrites the name,
    ''' spec, unit and shelf boxes. Every numbered control must exist on uriPage and shiPage; a
    ''' missing name makes CType return Nothing, and the exception is rethrown.
    ''' </summary>
    Private Function inUpdate() As Boolean
        Dim cnt As Integer = 0
        Try

            ' Checking the My.Forms backing field m_frmInpDen tests for an open instance without
            ' creating one; reading frmInpDen directly would create the default instance.
            If Not My.Forms.m_frmInpDen Is Nothing Then
                For cnt = 1 To 10
                    If sycode.Text = CType(frmInpDen.uriPage.Controls("uriSyCode" & cnt), TextBox).Text Then
                        CType(frmInpDen.uriPage.Controls("uriSyName" & cnt), TextBox).Text = syname.Text
                        CType(frmInpDen.uriPage.Controls("uriKikaku" & cnt), TextBox).Text = kikaku.Text
                        CType(frmInpDen.uriPage.Controls("uriTan" & cnt), TextBox).Text = tani.Text
                        CType(frmInpDen.uriPage.Controls("uriTana" & cnt), TextBox).Text = cmbtana.Text
                    End If
                Next
                For cnt = 1 To 10
                    If sycode.Text = CType(frmInpDen.shiPage.Controls("shiSyCode" & cnt), TextBox).Text Then
                        CType(frmInpDen.shiPage.Controls("shiSyName" & cnt), TextBox).Text = syname.Text
                        CType(frmInpDen.shiPage.Controls("shiKikaku" & cnt), TextBox).Text = kikaku.Text
                        CType(frmInpDen.shiPage.Controls("shiTan" & cnt), TextBox).Text = tani.Text
                        CType(frmInpDen.shiPage.Controls("shiTana" & cnt), TextBox).Text = cmbtana.Text
                    End If
                Next

            End If
            Return True
        Catch ex As Exception
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Checks the new product code: an empty box gives one message, and a code containing any of
    ''' the eight listed characters gives another. It returns Nothing when neither applies.
    ''' </summary>
    Private Function chkSyCode() As String
        Dim chkArray() As String     '（無効文字用）
        Dim chkChar As String        '（ﾁｪｯｸ文字）

        chkSyCode = Nothing
        Try
            chkArray = New String() {":", "\", "/", "?", "*", "[", "]", ";"}

            If sycode.Text = Nothing Then
                chkSyCode = "商品コードが備考が入力されていません"
                Exit Function
            End If

            For Each chkChar In chkArray
                If InStr(sycode.Text, chkChar) > 0 Then
                    chkSyCode = "商品コードに無効な文字列が含まれています"
                    Exit For
                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Refills the kana filter combo with "all" plus ten bands and selects "all". The entry
    ''' positions must match kanaArray in kanalistDisp. TextChanged is detached so setting
    ''' SelectedIndex does not run a query.
    ''' </summary>
    Private Sub kanacmbSet()
        Dim i As Integer = 0
        Dim kanaArray() As String
        Try
            kanaArray = New String() {"---全て選択---", "ア～オ迄", "カ～コ迄", _
                                   "サ～ソ迄", "タ～ト迄", "ナ～ノ迄", _
                                   "ハ～ホ迄", "マ～モ迄", "ヤ～ヨ迄", _
                                   "ラ～ロ迄", "ワ～ン迄"}
            RemoveHandler cmbkana.TextChanged, AddressOf cmbkana_TextChanged

            With cmbkana
                .Items.Clear()   'いったんリストを全てクリア

                For i = LBound(kanaArray) To UBound(kanaArray)
                    .Items.Add(kanaArray(i))
                Next

                .SelectedIndex = 0
                .Enabled = True

            End With

            AddHandler cmbkana.TextChanged, AddressOf cmbkana_TextChanged

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Refills the class filter combo with "all" followed by each FS40 code padded to 3 and its
    ''' full name. With no FS40 rows the combo is disabled and its old items stay.
    ''' </summary>
    Private Sub buncmbSet()
        Dim i As Integer = 0
        Try
            If FS40ArrayList.Count = 0 Then
                cmbbun.Enabled = False
                Exit Sub
            End If

            RemoveHandler cmbbun.TextChanged, AddressOf cmbbun_TextChanged

            With cmbbun
                .Items.Clear()   'いったんリストを全てクリア
                .Items.Add("---全て選択---")
                For i = 0 To FS40ArrayList.Count - 1
                    .Items.Add(String.Format(FS40ArrayList.Item(i).FS40010R.PadRight(3)) & FS40ArrayList.Item(i).FS40020R)
                Next

                .SelectedIndex = 0
                .Enabled = True

            End With

            AddHandler cmbbun.TextChanged, AddressOf cmbbun_TextChanged

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves according to the mode. Entry validates the code and inputs, refuses a code or name
    ''' already in FS30, then inserts. Modify validates and updates. Delete validates, refuses when
    ''' FS50 has a row with this product in FS50120 or FZ60 has a row for it with FZ60050 non-zero,
    ''' and asks for confirmation before delSQL. Validation failures return before any SQL.
    ''' </summary>
    Private Sub toolstripUpd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim errChk As String = Nothing
        Dim btn As String = Nothing    '（ボタン用）
        Dim sqlstr As String = Nothing   '（ＳＱＬ用）


        Try

            If opent.Checked = True Then
                errChk = chkSyCode()
                ' A non-empty message means the code failed one of chkSyCode's checks.
                If errChk <> Nothing Then
                    MsgBox(errChk, MsgBoxStyle.Exclamation, "商品作成")
                    Exit Sub
                ElseIf dataCheck() <> Nothing Then
                    MsgBox(dataCheck(), MsgBoxStyle.Exclamation, "商品作成")
                    Exit Sub
                End If
                'ｺｰﾄﾞの重複
                sqlstr = "select * from FS30 where FS30010 = '" & Replace(Trim(sycode.Text), "'", "''") & "'"

                If FETCHCLS.existCheck(sqlstr) = False Then

                    sqlstr = Nothing
                    sqlstr = "select * from FS30 where FS30030 = '" & Replace(syname.Text, "'", "''") & "'"

                    '商品名の重複
                    If FETCHCLS.existCheck(sqlstr) = False Then
                        'データの追加SQL文
                        If insSQL() Then
                        Else
                            COMMONMDL.errProc("frmMT30-toolstripUpd_Click", "ﾃﾞｰﾀ追加に失敗しました。")
                        End If
                    Else
                        MsgBox("商品名が重複しています", MsgBoxStyle.Exclamation, "商品作成")
                    End If
                Else
                    MsgBox("コードが重複しています", MsgBoxStyle.Exclamation, "商品作成")
                    sycode.Focus()
                End If

            ElseIf opsyu.Checked = True Then
                If dataCheck() <> Nothing Then
                    MsgBox(dataCheck(), MsgBoxStyle.Exclamation, "商品作成")
                    Exit Sub
                End If
                'データの修正SQL文
                If updSQL() Then
                Else
                    COMMONMDL.errProc("frmMT30-toolstripUpd_Click", "ﾃﾞｰﾀ修正に失敗しました。")
                End If

            ElseIf opdel.Checked = True Then
                If dataCheck() <> Nothing Then
                    MsgBox(dataCheck(), MsgBoxStyle.Exclamation, "商品作成")
                    Exit Sub
                End If

                '伝票の存在チェック
                sqlstr = "select * from FS50 where FS50120 = '" & Replace(sycode.Text, "'", "''") & "'"

                If FETCHCLS.existCheck(sqlstr) = True Then
                    MsgBox("伝票が入力済みの為、削除できません", MsgBoxStyle.Exclamation, "商品作成")
                    Exit Sub
                End If

                sqlstr = Nothing

                sqlstr = "select * from FZ60 where FZ60020 ='" & Replace(sycode.Text, "'", "''") & "'"
                ' Only FZ60 rows for this product with a non-zero FZ60050 block the delete; rows
                ' with 0 do not.
                sqlstr += " and FZ60050 <> " & 0

                If FETCHCLS.existCheck(sqlstr) = False Then
                    btn = MsgBox("商品削除を実行します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "商品作成")
                    '商品を削除する場合
                    If btn = MsgBoxResult.Yes Then
                        If delSQL() Then
                        Else
                            COMMONMDL.errProc("frmMT30-toolstripUpd_Click", "ﾃﾞｰﾀ削除に失敗しました。")
                        End If
                    End If
                Else
                    MsgBox("棚卸データが入力済みの為、削除できません", MsgBoxStyle.Exclamation, "商品作成")
                End If
            End If

        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-toolstripUpd_Click", ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Runs sheetPrint without preview after a Yes/No confirmation; No does nothing.
    ''' </summary>
    Private Sub toolstripExcelPut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim btn As String = Nothing    '（ボタン用）

        Try
            ''''''''''''''''''''''''''''''''''''''            ↓印刷選択時
            btn = MsgBox("商品データ印刷を開始します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "商品作成")

            If btn = MsgBoxResult.Yes Then    '実行する場合
                If sheetPrint() Then
                Else
                    COMMONMDL.errProc("frmMT30-toolstripExcelPut_Click", "商品印刷に失敗しました。")
                End If
            End If

        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-toolstripExcelPut_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same confirmation flow as printing, but sheetPrint(True) also opens Excel's print preview.
    ''' </summary>
    Private Sub toolstripExcelPreView_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim btn As String = Nothing    '（ボタン用）
        Try

            ''''''''''''''''''''''''''''''''''''''                            ↓ﾌﾟﾚﾋﾞｭｰ選択時
            btn = MsgBox("商品データプレビューを開始します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "商品作成")
            If btn = MsgBoxResult.Yes Then    '実行する場合
                If sheetPrint(True) Then
                Else
                    COMMONMDL.errProc("frmMT30-toolstripExcelPreView_Click", "商品プレビューに失敗しました。")
                End If
            End If
        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-toolstripExcelPreView_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim btn As String = Nothing    '（ボタン用）

        Try

            ' Dispose closes and frees the form directly; nothing else is saved or asked first.
            Dispose()

        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets printView to a details view with 11 columns. viewDisp adds its subitems in exactly this
    ''' order, so the columns here and the subitems there must change together.
    ''' </summary>
    Private Function viewInit() As Boolean
        Try
            With printView
                .Columns.Clear()
                .Width = 685
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                .Columns.Add("ｺｰﾄﾞ", 60, HorizontalAlignment.Left)
                .Columns.Add("商品名", 100, HorizontalAlignment.Left)
                .Columns.Add("フリガナ", 100, HorizontalAlignment.Left)
                .Columns.Add("分類", 60, HorizontalAlignment.Left)
                .Columns.Add("規格", 60, HorizontalAlignment.Left)
                .Columns.Add("単位", 60, HorizontalAlignment.Left)
                .Columns.Add("売上単価", 70, HorizontalAlignment.Right)
                .Columns.Add("仕入単価", 70, HorizontalAlignment.Right)
                .Columns.Add("税", 30, HorizontalAlignment.Left)
                .Columns.Add("棚番", 40, HorizontalAlignment.Left)
                .Columns.Add("在", 30, HorizontalAlignment.Left)
            End With
            viewInit = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Selects the whole text so typing replaces it. Load attaches this only to TextBoxes, but a
    ''' different sender would make t Nothing and the resulting exception goes to errProc.
    ''' </summary>
    Private Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim t As TextBox = TryCast(sender, TextBox)
        Try
            With t
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
            End With

        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-TextBox_GotFocus", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The mode radio buttons and the update button are enabled only when existCheck finds FS40
    ''' rows. existCheck is called before the Try, so its exceptions go straight to Load or
    ''' Page_Click.
    ''' </summary>
    Private Sub fs40Exist()
        Dim flg As Boolean   '（取得フラグ等）
        Dim sqlstr As String = "select* from FS40 order by FS40010"


        flg = FETCHCLS.existCheck(sqlstr)
        Try
            opent.Enabled = flg
            opsyu.Enabled = flg
            opdel.Enabled = flg

            toolStripItemUpd.Enabled = flg
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the update button, the print drop-down with print and preview, and the close button,
    ''' then attaches their Click handlers. The images load from the icons folder under GetAppPath;
    ''' if a file is missing, the Bitmap constructor throws, errProc receives the error, and the
    ''' handlers that come after that point are never attached.
    ''' </summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        Dim ex As Exception
        Try
            '修正削除プルダウン
            With toolStripItemUpd  'ﾒﾆｭｰｱｲﾃﾑの設定
                .Text = "更新(&U)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_refresh_blue.gif")
            End With

            toolStripName.Items.Add(toolStripItemUpd)

            '印刷プルダウン
            toolStripItemPrint.Text = "印刷(&X)"
            toolStripItemPrintPreView.Text = "プレビュー(&V)"
            With toolStripDropDownPrint  'ﾒﾆｭｰｱｲﾃﾑの設定
                .Text = "印刷(&I)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/table.gif")
                .DropDownItems.Add(toolStripItemPrint)
                .DropDownItems.Add(toolStripItemPrintPreView)
            End With
            toolStripName.Items.Add(toolStripDropDownPrint)

            '閉じる
            With toolStripItemEnd  'ﾒﾆｭｰｱｲﾃﾑの設定
                .Text = "閉じる(&E)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif")
            End With

            toolStripName.Items.Add(toolStripItemEnd)

            ' The handlers are attached last, after every item has been built and added.
            AddHandler toolStripItemUpd.Click, AddressOf toolstripUpd_Click
            AddHandler toolStripItemPrint.Click, AddressOf toolstripExcelPut_Click
            AddHandler toolStripItemPrintPreView.Click, AddressOf toolstripExcelPreView_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click

        Catch ex
            COMMONMDL.errProc("frmMT30-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the whole sale price when the box gets focus, so a new value replaces the old one.
    ''' </summary>
    Private Sub uritan_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles uritan.GotFocus
        Try

            With uritan
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
                .Focus()
            End With

        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-uritan_GotFocus", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same select-all behaviour for the cost price box.
    ''' </summary>
    Private Sub shitan_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles shitan.GotFocus
        Try

            With shitan
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
                .Focus()
            End With

        Catch ex As Exception
            COMMONMDL.errProc("frmMT30-shitan_GotFocus", ex.ToString)
        End Try
    End Sub

End Class
