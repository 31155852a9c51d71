''' <summary>
''' Compresses receivable (売掛) or payable (買掛) slips in FS50, up to a chosen cutoff date, into one
''' carried-forward balance row per party in trZan, and from the menu it runs database optimization
''' through dbOpt. Load reads the DELMAX threshold into lngMaxDataCnt and lbCnt. cmbDateSet then
''' fills cmbDate with yearly cutoffs from arraySet, and exeEnabled decides whether the compress
''' button is live; each radio, tab or date change repeats that pair. Compressing checks for
''' unsettled notes, asks for confirmation, then runs uriZanUpd or kaiZanUpd, which pass the slips
''' and previous balances to uriZanUpdFT10 or kaiZanUpdFS10 to write trZan rows and mark the slips
''' with '*'.
''' </summary>
Public Class frmsysEnv
    ''' <summary>
    ''' Record-count threshold from DELMAX in artemis_sys.ini, where a missing or zero value becomes
    ''' 30000. It is shown in lbCnt, and exeEnabled reads it back from there, not from this field.
    ''' </summary>
    Private lngMaxDataCnt As Long = 0
    ''' <summary>
    ''' Earliest cutoff offered in cmbDate, set by arraySet. btnCompress_Click passes it to
    ''' fromToEnd to derive the period that the compress routines receive.
    ''' </summary>
    Private strfisrtDate As String = Nothing
    Private Sub frmsysEnv_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Disposing here releases the form however it is closed, including through the Close
            ' call in menuEnd_Click. Errors are logged rather than blocking the close.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmsysEnv-FormClosing", ex.ToString)
        End Try
    End Sub
    Private Sub frmsysEnv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim tempString As String = Nothing
        Dim cutTmBuf() As String = New String() {}
        Dim cutCount As Integer = 0
        Dim myStr As String

        Dim ToolStripMenuItemExe As ToolStripMenuItem
        Dim ToolStripMenuItem閉じる As ToolStripMenuItem

        Try
            FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            ' An absent key gives Nothing, which is turned into "0" below so CLng does not fail. A
            ' non-numeric value makes CLng throw, and the catch then skips the rest of the setup,
            ' leaving the menu, text and date list unfilled.
            tempString = IniFileRead("ARTeMiS", "DELMAX", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))

            If tempString = Nothing Then
                tempString = "0"
            End If
            ' Zero means "not configured". For example, an absent key yields 0, the threshold
            ' becomes 30000, and the format below shows it as "30,000".
            If CLng(tempString) <> 0 Then
                lngMaxDataCnt = CLng(tempString)
            Else
                lngMaxDataCnt = 30000
            End If

            ' The menu items are built at run time, with Ctrl+J to run optimization and Ctrl+X to
            ' close. This item is added first, so it is index 0, the one selTab_Click enables or
            ' disables.
            ToolStripMenuItemExe = New ToolStripMenuItem
            With ToolStripMenuItemExe
                .Text = "実行(&J)"
                .ShortcutKeys = Keys.J Or Keys.Control
            End With
            MenuStrip.Items.Add(ToolStripMenuItemExe)
            ToolStripMenuItem閉じる = New ToolStripMenuItem
            With ToolStripMenuItem閉じる
                .Text = "閉じる(&X)"
                .ShortcutKeys = Keys.X Or Keys.Control
            End With
            MenuStrip.Items.Add(ToolStripMenuItem閉じる)

            ' The handlers are attached by hand because the items are created here; menuOk_Click
            ' and menuEnd_Click have no Handles clause.
            AddHandler ToolStripMenuItemExe.Click, AddressOf menuOk_Click
            AddHandler ToolStripMenuItem閉じる.Click, AddressOf menuEnd_Click

            txtMdb.Text = "定期的に使用しているデータベース(hk.mdb)を最適化します。" & vbCrLf
            txtMdb.Text &= vbCrLf
            txtMdb.Text &= "最適化を行うことによりデータベースの不要な領域を削除する"
            txtMdb.Text &= "ことでデータベース容量の軽減とシステム実行速度が向上します。"

            lbMsg.Text = "【全てのＰＣで業務を停止してから実行して下さい】"

            ' lbCnt must be set before exeEnabled runs, because exeEnabled parses this formatted
            ' text back with CLng to get its threshold.
            lbCnt.Text = Format(lngMaxDataCnt, "#,##0")
            ' Fills the cutoffs for the default radio choice, then computes the button state for
            ' the first date. The note box starts ticked, so by default compression refuses while
            ' unsettled notes exist.
            cmbDateSet()
            btnCompress.Enabled = exeEnabled()
            chk手形.Checked = True
        Catch ex As Exception
            errProc("frmsysEnv-Load", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Switching to receivables rebuilds the yearly cutoffs from receivable slips only, so both the
    ''' date list and the button state follow the radio choice.
    ''' </summary>
    Private Sub opUri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opUri.Click
        Try
            cmbDateSet()
            btnCompress.Enabled = exeEnabled()
        Catch ex As Exception
            errProc("frmsysEnv-opUri_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same as opUri_Click, but the list is built from payable slips (FS50010 '3' and above).
    ''' </summary>
    Private Sub opKai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opKai.Click
        Try
            cmbDateSet()
            btnCompress.Enabled = exeEnabled()
        Catch ex As Exception
            errProc("frmsysEnv-opKai_Click", ex.ToString)
        End Try
    End Sub
    Private Sub cmbDate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDate.SelectedIndexChanged
        Try
            ' Only the button state is recomputed here. cmbDateSet detaches this handler while it
            ' fills the list, so the fill does not trigger it.
            btnCompress.Enabled = exeEnabled()
        Catch ex As Exception
            errProc("frmsysEnv-cmbDate_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub
    Private Sub btnCompress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompress.Click
        Const mySelf As String = "frmsysEnv-btnCompress_Click"
        Dim retBtn As String = Nothing
        Dim sqlbuf As String = Nothing
        Dim 伝票区分 As String = Nothing
        Dim fromTo As fromToDate
        Dim 文字列1 As String = Nothing
        Dim 文字列2 As String = Nothing

        Try
                ' fromTo is filled only when fromToEnd succeeds, and the note check below is
                ' skipped when it fails.
                If fromToEnd(strfisrtDate, fromTo, False) = True Then
                    sqlbuf = Nothing

                    If opUri.Checked Then   '売掛
                        伝票区分 = "2"
                        文字列1 = "売掛"
                        文字列2 = "受取"
                    Else                    '買掛
                        伝票区分 = "4"
                        文字列1 = "買掛"
                        文字列2 = "支払"
                    End If
                    ' The unsettled-note query selects slips of kind 2 (receivable) or 4
                    ' (payable), dated strictly before the cutoff, with FS50020 '5', FS50060 not
                    ' 99, and FS50260 neither '1' nor '*'. Any match stops compression.
                    sqlbuf = "select * from FS50 Where FS50010 = '" & 伝票区分 & "'"
                    sqlbuf &= " and FS50040 < '" & Trim(cmbDate.Text) & "'"
                    sqlbuf &= " and FS50020 = '5'"   '手形
                    sqlbuf &= " and FS50060 <> " & 99
                    sqlbuf &= " and FS50260 <> " & "'" & "1" & "'"   '再生残高マーク
                    sqlbuf &= " and FS50260 <> " & "'" & "*" & "'"   '圧縮済み（除外）マーク
                    ' AndAlso short-circuits, so with chk手形 unticked the count query is never run.
                    If chk手形.Checked = True AndAlso FETCHCLS.tbDataCnt(sqlbuf) <> 0 Then   '未決済手形チェック
                        MsgBox(文字列2 & "未決済手形データが存在します", MsgBoxStyle.Exclamation, "ARTeMiS")
                        Exit Sub
                    End If
                End If
                retBtn = MsgBox(Trim(cmbDate.Text) & "以前の" & 文字列1 & "データ圧縮を行います", _
                                MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, _
                                "ARTeMiS")
                ' The data is changed only on Yes; any other answer leaves it untouched.
                If retBtn = vbYes Then
                    ' The form is disabled for the whole run, so no second click or radio change
                    ' can alter cmbDate or opUri mid-process. Finally re-enables it even after an
                    ' exception.
                    Me.Enabled = False
                    If opUri.Checked Then   '売掛
                        ' On success the button is disabled, since the slips up to this cutoff now
                        ' carry '*'. initDataSet then reloads the shared data set.
                        If uriZanUpd(fromTo) = True Then
                            btnCompress.Enabled = False
                            If FETCHCLS.initDataSet() = False Then
                                errProc(mySelf, "伝票データ取得に失敗しました")
                            End If
                        Else
                            errProc(mySelf, "データコンプレスに失敗しました")
                        End If
                    Else    '買掛
                        If kaiZanUpd(fromTo) = True Then
                            btnCompress.Enabled = False
                            If FETCHCLS.initDataSet() = False Then
                                errProc(mySelf, "伝票データ取得に失敗しました")
                            End If
                        Else
                            errProc(mySelf, "データコンプレスに失敗しました")
                        End If
                    End If
                End If
        Catch ex As Exception
            errProc(mySelf, ex.ToString)
        Finally
            Me.Enabled = True
        End Try
    End Sub
    Private Sub selTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selTab.Click
        Try
            ' Tab 0 holds the optimization text, so only there is the 実行 menu item usable. Any
            ' other tab disables it, resets the choice to receivables and rebuilds the date list
            ' and button state.
            If selTab.SelectedIndex = 0 Then
                MenuStrip.Items(0).Enabled = True
            Else
                MenuStrip.Items(0).Enabled = False
                opUri.Checked = True
                cmbDateSet()
                btnCompress.Enabled = exeEnabled()
            End If
        Catch ex As Exception
            errProc("frmsysEnv-selTab_Click", ex.ToString)
        End Try
    End Sub
    Private Sub menuOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim retBtn As String = Nothing
        Dim fileBuf As String = Nothing
        Try
            retBtn = MsgBox("ﾃﾞｰﾀﾍﾞｰｽ最適化を開始します", _
                            MsgBoxStyle.Information Or MsgBoxStyle.YesNo, _
                            "データベース最適化")
            ' Nothing is optimized unless the user answers Yes. A False from dbOpt is logged
            ' through errProc, not shown in a dialog here.
            If retBtn = vbYes Then
                If dbOpt() = False Then
                    errProc("frmsysEnv-menuOk_Click", "MDB最適化に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmsysEnv-menuOk_Click", ex.ToString)
        End Try
    End Sub
    Private Sub menuEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Close ends the modal dialog (FormClosing disposes it); disposing it here directly would
            ' leave the main window disabled under Mono.
            Me.Close()
        Catch ex As Exception
            errProc("frmsysEnv-menuEnd_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Collects receivable slips (FS50010 '1' or '2') up to and including the cutoff, excluding
    ''' FS50060 99 and rows already marked '*', sorted by party and then date. FS50IndexArray holds
    ''' each slip's party code at the same position, so IndexOf and LastIndexOf on it give one
    ''' party's first and last slip. Previous balances are read before uriZanUpdFT10 deletes them,
    ''' so these steps must stay in this order.
    ''' </summary>
    Private Function uriZanUpd(ByRef ftoDate As fromToDate) As Boolean
        Const mySelf As String = "frmsysEnv-uriZanUpd"
        Dim SQLbuf As String = Nothing
        Dim FS50ArrayList As New ArrayList
        Dim FS50IndexArray As New ArrayList
        Dim trZanR As New ArrayList
        Dim I As Long = 0
        Dim bufCnt As Long = 0
        Dim checkCnt As Long = 0
        Dim retVal As Boolean

        Try
            SQLbuf = "select * from FS50 where FS50010 <= '2'"
            SQLbuf &= " and FS50040 <= '" & Trim(cmbDate.Text) & "'"
            SQLbuf &= " and FS50060 <> " & 99
            SQLbuf &= " and FS50260 <> " & "'" & "*" & "'"   '圧縮済みマーク
            SQLbuf &= " order by FS50070,FS50040"
            ' When fetchMei returns False, nothing is changed and the function still returns True.
            If FETCHCLS.fetchMei(SQLbuf, FS50ArrayList) Then
                For I = CLng(0) To CLng(FS50ArrayList.Count - 1)
                    FS50IndexArray.Add(FS50ArrayList(CInt(I)).FS50070R)
                Next
                SQLbuf = Nothing
                SQLbuf = "select * from trZan where trKub= '1'"
                SQLbuf &= " order by trCode"
                ' An empty trZanR means every party starts from its FT10170R balance.
                retVal = FETCHCLS.fetchtrZan(SQLbuf, trZanR)
                If uriZanUpdFT10(FS50ArrayList, FS50IndexArray, trZanR, ftoDate) Then
                    MsgBox("売掛データ圧縮処理が完了しました", MsgBoxStyle.Information, "ARTeMiS")
                Else
                    errProc(mySelf, "データコンプレスに失敗しました")
                End If
            End If  'fetchMei(SQLbuf, FS50ArrayList) 
            ' The result is True whenever no exception escapes. Failures inside are reported
            ' through errProc or MsgBox, and exceptions are rethrown to btnCompress_Click.
            uriZanUpd = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' For each party in FT10, ordered by FT10010, the starting balance is its previous trZan
    ''' amount if one exists, else FT10170R. Its contiguous block of slips is then added or
    ''' subtracted, tax derived from excludeDate is added, a new trZan row is inserted and that
    ''' party's slips are marked '*'. The function returns False only through the early Exit
    ''' Function paths.
    ''' </summary>
    Private Function uriZanUpdFT10(ByRef FS50ArrayList As ArrayList, ByRef FS50IndexArray As ArrayList, ByRef trZanR As ArrayList, ByRef ftoDate As fromToDate) As Boolean
        Const mySelf As String = "frmsysEnv-uriZanUpdFT10"
        Dim SQLbuf As String = Nothing
        Dim FT10Array As New ArrayList
        Dim trZanIndexArray As New ArrayList
        Dim trZanIndexR As New ArrayList
        Dim I As Long = 0
        Dim idx As Long = 0
        Dim endIDX As Long = 0
        Dim trZan As Long = 0
        Dim ft10Data As Long = 0
        Dim zanBuf As Long = 0
        Dim dateBuf As String = Nothing
        Dim excludeDate As ArrayList = New ArrayList
        Dim J As Integer
        Dim K As Long = 0
        Dim taxFlg As Boolean = False
        Dim uriZan As Boolean = False

        Try
            SQLbuf = Nothing
            ' All receivable balance rows (trKub '1') are removed first. Their old values survive
            ' only in trZanR, which the caller fetched before this call.
            SQLbuf = "delete from trZan where trKub = '1'"
            If FETCHCLS.exeSQL(SQLbuf, Nothing, Nothing) Then
                'FT10(取引先別残高ファイル)の取り込み
                SQLbuf = "select * from FT10 order by FT10010"
                If FETCHCLS.fetchFT10(SQLbuf, FT10Array) Then
                    For I = CLng(0) To CLng(FT10Array.Count - 1)
                        trZanIndexArray.Add(FT10Array(CInt(I)).FT10010R)
                    Next
                    ' Comparing Count with Nothing compares it with 0, so the index is built only
                    ' when previous balances exist. trZanIndexR stays parallel to trZanR.
                    If trZanR.Count <> Nothing Then
                        For I = CLng(0) To CLng(trZanR.Count - 1)
                            trZanIndexR.Add(trZanR(CInt(I)).trCode)
                        Next
                    End If

                    ' Progress goes to the main window's status bar. Its maximum equals the party
                    ' count, so the final update fills it.
                    Cursor.Current = Cursors.WaitCursor
                    Dim prg As ToolStripProgressBar = MellaVex.ToolStripPrgBar
                    prg.Visible = True
                    prg.Maximum = FT10Array.Count
                    For I = CLng(0) To CLng(FT10Array.Count - 1)
                        taxFlg = False
                        ' Example: a previous trZan row of 120000 for this party means it starts
                        ' at 120000; with no row it starts from FT10170R.
                        ft10Data = trZanIndexR.IndexOf(FT10Array(CInt(I)).FT10010R)
                        If ft10Data <> -1 Then
                            trZan = trZanR(CInt(ft10Data)).trZan '前回の最終行
                        Else
                            trZan = FT10Array(CInt(I)).FT10170R
                        End If
                        ' Because the slips are sorted by FS50070, one party's slips are
                        ' contiguous, for example positions 40 to 52. A -1 from both lookups means
                        ' the party has no slips in range.
                        idx = FS50IndexArray.IndexOf(FT10Array(CInt(I)).FT10010R)
                        endIDX = FS50IndexArray.LastIndexOf(FT10Array(CInt(I)).FT10010R)

                        '伝票【期単位】
                        If idx <> -1 And endIDX <> -1 Then     '開始INDEXと終了INDEXが取得できれば
                            '期単位でCheck           
                            For K = idx To endIDX
                                '売上伝票のうち圧縮対象伝票
                                '対象期間内の伝票をすべて削除した時の残高を求め、
                                '率計算を行う
                                ' 取得した伝票すべてを取り出し、率計算を行う
                                If taxFlg = False Then
                                    ' Runs only on the party's first slip, because of taxFlg.
                                    ' afterTax fills excludeDate, and the start and end indexes
                                    ' are then adjusted with it. The K range was fixed when the
                                    ' loop began, so the adjusted idx and endIDX only feed the
                                    ' selTax call and its -1 check.
                                    uriZan = afterTax(FC00280Z, ftoDate, Trim(cmbDate.Text), excludeDate)
                                    idx = arrayStartIndex(FS50ArrayList, excludeDate, idx)
                                    endIDX = arrayEndIndex(FS50ArrayList, excludeDate, endIDX)
                                    taxFlg = True
                                End If
                                ' Slips for which isZei on FS50120R is False go straight into the
                                ' balance. The others are summed into zanBuf with the sign given
                                ' by cmpMark.
                                If isZei(FS50ArrayList(CInt(K)).FS50120R) = False Then
                                    ' For FS50170R '1' or '3', the slip must first pass selTax. A
                                    ' failure or a -1 index ends the whole function with False;
                                    ' parties already processed stay written, and later ones are
                                    ' not touched.
                                    If FS50ArrayList(CInt(K)).FS50170R = "1" Or FS50ArrayList(CInt(K)).FS50170R = "3" Then
                                        If idx <> -1 And endIDX <> -1 Then
                                            If selTax(FT10Array(CInt(I)).FT10160R, _
                                                        FS50ArrayList(CInt(K)).FS50040R, _
                                                        FS50ArrayList(CInt(K)).FS50010R, _
                                                        FS50ArrayList(CInt(K)).FS50020R, _
                                                        FS50ArrayList(CInt(K)).FS50200R, _
                                                        FS50ArrayList(CInt(K)).FS50170R, _
                                                        excludeDate, False, endIDX, idx, False) Then
                                            Else
                                                Exit Function
                                            End If
                                        Else
                                            Exit Function
                                        End If
                                    End If
                                    ' Kind 1 adds sales (FS50020 '1') and subtracts returns ('2')
                                    ' and discounts ('3'); kind 2 always subtracts. Example: a
                                    ' start of 100000 with a 20000 sale and a 5000 return gives
                                    ' 115000.
                                    Select Case FS50ArrayList(CInt(K)).FS50010R
                                        Case "1"     '通常伝票
                                            Select Case FS50ArrayList(CInt(K)).FS50020R
                                                Case "1"     '売上
                                                    trZan += FS50ArrayList(CInt(K)).FS50200R
                                                Case "2"     '返品
                                                    trZan -= FS50ArrayList(CInt(K)).FS50200R
                                                Case "3"     '値引
                                                    trZan -= FS50ArrayList(CInt(K)).FS50200R
                                            End Select
                                        Case "2"     '訪問計上
                                            trZan -= FS50ArrayList(CInt(K)).FS50200R
                                    End Select
                                Else    '外税
                                    zanBuf += (FS50ArrayList(CInt(K)).FS50200R * cmpMark(FS50ArrayList(CInt(K)).FS50010R, _
                                                                                         FS50ArrayList(CInt(K)).FS50020R))
                                End If  '外税End 
                            Next K
                        Else            '開始INDEXと終了INDEXが取得できなければ
                            ' With no slips for this party, excludeDate is emptied and no tax is
                            ' added below. The balance row is still written with the starting
                            ' amount.
                            excludeDate.Clear()
                        End If          '開始INDEXと終了INDEXが取得できれば

                        ' When blnZei is True, the zanBuf total joins the balance. Otherwise it is
                        ' dropped and tax is added per excludeDate entry through seiZei with
                        ' FT10040R. Both branches reset zanBuf to 0, so it never carries into the
                        ' next party.
                        If blnZei(FT10Array(CInt(I)).FT10160R) Then              '課税も非課税ではないが残高には含める
                            trZan += zanBuf
                            zanBuf = Nothing
                        Else                                                       '課税
                            zanBuf = Nothing
                            ' The two count checks are equivalent; the loop adds one seiZei amount
                            ' per excludeDate entry.
                            If excludeDate.Count >= 1 Then
                                If excludeDate.Count > 0 Then
                                    For J = 0 To excludeDate.Count - 1
                                        trZan += seiZei(excludeDate, J, FT10Array(CInt(I)).FT10040R)       '締め日によって税額が異なる
                                    Next J
                                End If
                            End If
                        End If
                        '残高データの書き込み
                        '取引区分
                        '残高レコードの末尾締め日の翌日の残高を作成
                        '該当する一番古い日付のレコードの1日前を設定
                        dateBuf = DateAdd("d", -1, Trim(cmbDate.Text))
                        SQLbuf = Nothing
                        ' The values are joined into the SQL text directly, and trZan is written
                        ' unquoted as a number.
                        SQLbuf = "insert into trZan(trKub,trCode,trShime,trDate,trZan) values("
                        SQLbuf &= "'1',"
                        SQLbuf &= "'" & FT10Array(CInt(I)).FT10010R & "'" & ","
                        SQLbuf &= "'" & FT10Array(CInt(I)).FT10140R & "'" & ","
                        SQLbuf &= "'" & Microsoft.VisualBasic.Left(dateBuf, 7) & "',"  '該当する一番古い日付のレコードの1日前を設定
                        SQLbuf &= trZan & ")"
                        ' Slips are marked only after the balance row is inserted. The mark covers
                        ' every receivable slip of the party up to the cutoff, including FS50060
                        ' 99 rows that were left out of the sum.
                        If FETCHCLS.exeSQL(SQLbuf, Nothing, Nothing) Then
                            SQLbuf = Nothing
                            SQLbuf = "update FS50 set FS50260 = '*'"
                            SQLbuf &= " where FS50010 <= '2'"
                            SQLbuf &= " and FS50040 <= '" & Trim(cmbDate.Text) & "'"
                            SQLbuf &= " and FS50070 = '" & FT10Array(CInt(I)).FT10010R & "'"
                            If FETCHCLS.exeSQL(SQLbuf, Nothing, Nothing) Then
                            Else
                                errProc(mySelf, "データマーキングに失敗しました")
                            End If
                        Else
                            errProc(mySelf, "残高ファイル作成に失敗しました")
                        End If

                        ' The status and progress bar update on every tenth party and on the last
                        ' one. DoEvents lets the main window repaint while this form is disabled.
                        If (I + 1) Mod 10 = 0 Or (I + 1) = FT10Array.Count Then
                            MellaVex.ToolStripStatusLabelCnt.Text = CStr(I + 1) & "件処理中です…"
                            MellaVex.ToolStripPrgBar.Value = I + 1
                            Application.DoEvents()
                        End If
                    Next
                    MellaVex.ToolStripPrgBar.Visible = False
                    MellaVex.ToolStripStatusLabelCnt.Text = Nothing
                Else
                    Exit Function
                End If  '"select * from FT10 order by FT10010"
            Else
                errProc(mySelf, "残高ファイル削除に失敗しました")
            End If  '"delete from trZan where trKub = '1'
            ' Also reached when the trZan delete failed, after that failure was logged.
            uriZanUpdFT10 = True
        Catch ex As Exception
            Throw
        Finally
            ' The cursor is restored on every exit, including Exit Function and rethrown
            ' exceptions.
            Cursor.Current = Cursors.Default

        End Try
    End Function
    ''' <summary>
    ''' Payable counterpart of uriZanUpd, using slips with FS50010 '3' or above and balances with
    ''' trKub '2'. The same order holds: previous balances are read before kaiZanUpdFS10 deletes
    ''' them.
    ''' </summary>
    Private Function kaiZanUpd(ByRef ftoDate As fromToDate) As Boolean
        Const mySelf As String = "frmsysEnv-kaiZanUpd"
        Dim SQLbuf As String = Nothing
        Dim FS50ArrayList As New ArrayList
        Dim FS50IndexArray As New ArrayList
        Dim trZanR As New ArrayList
        Dim I As Long = 0
        Dim bufCnt As Long = 0
        Dim checkCnt As Long = 0
        Dim retVal As Boolean

        Try
            SQLbuf = "select * from FS50 where FS50010 >= '3'"
            SQLbuf &= " and FS50040 <= '" & Trim(cmbDate.Text) & "'"
            SQLbuf &= " and FS50060 <> " & 99   '訂正以外
            SQLbuf &= " and FS50260 <> " & "'" & "*" & "'"   '圧縮済みマーク
            SQLbuf &= " order by FS50070,FS50040"
            ' When fetchMei returns False, nothing is changed and the function still returns True.
            If FETCHCLS.fetchMei(SQLbuf, FS50ArrayList) Then
                For I = CLng(0) To CLng(FS50ArrayList.Count - 1)            '指定期間内の伝票を取得してTableに
                    FS50IndexArray.Add(FS50ArrayList(CInt(I)).FS50070R)
                Next
                SQLbuf = Nothing
                SQLbuf = "select * from trZan where trKub= '2'"
                SQLbuf &= " order by trCode"
                retVal = FETCHCLS.fetchtrZan(SQLbuf, trZanR)

                If kaiZanUpdFS10(FS50ArrayList, FS50IndexArray, trZanR, ftoDate) Then
                    MsgBox("買掛データ圧縮処理が完了しました", MsgBoxStyle.Information, "ARTeMiS")
                Else
                    errProc(mySelf, "データコンプレスに失敗しました")
                End If
            End If  'fetchMei(SQLbuf, FS50ArrayList) 
            ' True whenever no exception escapes; inner failures are reported through errProc or
            ' MsgBox.
            kaiZanUpd = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Runs the same per-party pass as uriZanUpdFT10, but over FS10, with kind 3 as normal slips
    ''' and kind 4 as 訪問計上. Here the balance row's date comes from ftoDate.startDay instead of the
    ''' cutoff.
    ''' </summary>
    Private Function kaiZanUpdFS10(ByRef FS50ArrayList As ArrayList, ByRef FS50IndexArray As ArrayList, ByRef trZanR As ArrayList, ByRef ftoDate As fromToDate) As Boolean
        Const mySelf As String = "frmsysEnv-kaiZanUpdFS10"
        Dim SQLbuf As String = Nothing
        Dim FS10Array As New ArrayList
        Dim trZanIndexArray As New ArrayList
        Dim trZanIndexR As New ArrayList
        Dim I As Long = 0
        Dim idx As Long = 0
        Dim endIDX As Long = 0
        Dim trZan As Long = 0
        Dim fs10Data As Long = 0
        Dim zanBuf As Long = 0
        Dim dateBuf As String = Nothing
        Dim excludeDate As ArrayList = New ArrayList
        Dim J As Integer
        Dim K As Long = 0
        Dim taxFlg As Boolean = False
        Dim kaiZan As Boolean = False

        Try
            SQLbuf = Nothing
            ' Payable balance rows are deleted first, so their previous values exist only in
            ' trZanR.
            SQLbuf = "delete from trZan where trKub = '2'"
            If FETCHCLS.exeSQL(SQLbuf, Nothing, Nothing) Then
                SQLbuf = "select * from FS10 order by FS10010"
                If FETCHCLS.fetchFS10(SQLbuf, FS10Array) Then
                    For I = CLng(0) To CLng(FS10Array.Count - 1)    '処理すべき取引先Codeを取得し、ARRAYに追加
                        trZanIndexArray.Add(FS10Array(CInt(I)).FS10010R)
                    Next
                    If trZanR.Count <> Nothing Then
                        For I = CLng(0) To CLng(trZanR.Count - 1)   '前回残高の取引先コードを取得
                            trZanIndexR.Add(trZanR(CInt(I)).trCode)
                        Next
                    End If

                    Cursor.Current = Cursors.WaitCursor
                    Dim prg As ToolStripProgressBar = MellaVex.ToolStripPrgBar
                    prg.Visible = True
                    prg.Maximum = FS10Array.Count
                    For I = CLng(0) To CLng(FS10Array.Count - 1)   '取得したすべての取引先毎に
                        taxFlg = False
                        '仮残高が配列に含まれていれば仮残高を取り出し
                        '含まれていなければFS10の最終残高を取り出し

                        fs10Data = trZanIndexR.IndexOf(FS10Array(CInt(I)).FS10010R)
                        ' A previous payable balance takes precedence; otherwise the party starts
                        ' from FS10170R.
                        If fs10Data <> -1 Then
                            trZan = trZanR(CInt(fs10Data)).trZan '前回の最終行
                        Else
                            trZan = FS10Array(CInt(I)).FS10170R
                        End If
                        ' The party's slips sit contiguously between the first and last positions
                        ' of its code in FS50IndexArray.
                        idx = FS50IndexArray.IndexOf(FS10Array(CInt(I)).FS10010R)
                        endIDX = FS50IndexArray.LastIndexOf(FS10Array(CInt(I)).FS10010R)
                        '伝票【期単位】
                        If idx <> -1 And endIDX <> -1 Then     '開始INDEXと終了INDEXが取得できれば
                            '期単位でCheck           
                            For K = idx To endIDX
                                '対象期間内の伝票をすべて削除した時の残高を求め、
                                '率計算を行う
                                ' 取得した伝票すべてを取り出し、率計算を行う
                                If taxFlg = False Then
                                    ' Runs only on the party's first slip; the K range is already
                                    ' fixed, so the adjusted indexes only feed selTax and its -1
                                    ' check.
                                    kaiZan = afterTax(FC00280Z, ftoDate, Trim(cmbDate.Text), excludeDate)
                                    idx = arrayStartIndex(FS50ArrayList, excludeDate, idx)
                                    endIDX = arrayEndIndex(FS50ArrayList, excludeDate, endIDX)
                                    taxFlg = True
                                End If
                                If isZei(FS50ArrayList(CInt(K)).FS50120R) = False Then
                                    If FS50ArrayList(CInt(K)).FS50170R = "1" Or FS50ArrayList(CInt(K)).FS50170R = "3" Then
                                        If idx <> -1 And endIDX <> -1 Then
                                            If selTax(FS10Array(CInt(I)).FS10160R, _
                                                        FS50ArrayList(CInt(K)).FS50040R, _
                                                        FS50ArrayList(CInt(K)).FS50010R, _
                                                        FS50ArrayList(CInt(K)).FS50020R, _
                                                        FS50ArrayList(CInt(K)).FS50200R, _
                                                        FS50ArrayList(CInt(K)).FS50170R, _
                                                        excludeDate, False, endIDX, idx, False) Then
                                            Else
                                                Exit Function
                                            End If
                                        Else
                                            Exit Function
                                        End If
                                    End If
                                    ' Example: a start of 50000 with an 8000 purchase and a 1000
                                    ' discount gives 57000; a kind 4 slip of 3000 then leaves
                                    ' 54000.
                                    Select Case FS50ArrayList(CInt(K)).FS50010R
                                        Case "3"     '通常伝票
                                            Select Case FS50ArrayList(CInt(K)).FS50020R
                                                Case "1"     '仕入
                                                    trZan += FS50ArrayList(CInt(K)).FS50200R
                                                Case "2"     '返品
                                                    trZan -= FS50ArrayList(CInt(K)).FS50200R
                                                Case "3"     '値引
                                                    trZan -= FS50ArrayList(CInt(K)).FS50200R
                                            End Select
                                        Case "4"     '訪問計上
                                            trZan -= FS50ArrayList(CInt(K)).FS50200R
                                    End Select
                                Else
                                    zanBuf += (FS50ArrayList(CInt(K)).FS50200R * cmpMark(FS50ArrayList(CInt(K)).FS50010R, _
                                                                                         FS50ArrayList(CInt(K)).FS50020R))
                                End If  '外税End 
                            Next K
                        Else            '開始INDEXと終了INDEXが取得できなければ
                            excludeDate.Clear()
                        End If          '開始INDEXと終了INDEXが取得できれば

                        '残高に加算する、非課税は最初から加算されている。
                        '取り分けられた課税、非課税を元税率毎にまとめる
                        '課税データは計算をするので外税以外でもこのブロックを通らせるために
                        '判定をいれる。
                        If blnZei(FS10Array(CInt(I)).FS10160R) Then       '課税も非課税ではないが残高には含める
                            trZan += zanBuf
                            zanBuf = Nothing
                        Else                                                       '課税
                            zanBuf = Nothing
                            If excludeDate.Count >= 1 Then
                                If excludeDate.Count > 0 Then
                                    For J = 0 To excludeDate.Count - 1
                                        trZan += seiZei(excludeDate, J, FS10Array(CInt(I)).FS10040R)       '締め日によって税額が異なる
                                    Next J
                                End If
                            End If
                        End If
                        '残高データの書き込み
                        '取引区分
                        '残高レコードの末尾締め日の翌日の残高を作成
                        '該当する一番古い日付のレコードの1日前を設定
                        dateBuf = DateAdd("d", -1, ftoDate.startDay)
                        SQLbuf = Nothing
                        SQLbuf = "insert into trZan(trKub,trCode,trShime,trDate,trZan) values("
                        SQLbuf &= "'2',"
                        SQLbuf &= "'" & FS10Array(CInt(I)).FS10010R & "'" & ","
                        SQLbuf &= "'" & FS10Array(CInt(I)).FS10140R & "'" & ","
                        SQLbuf &= "'" & Microsoft.VisualBasic.Left(dateBuf, 7) & "',"  '該当する一番古い日付のレコードの1日前を設定
                        SQLbuf &= trZan & ")"

                        ' Slips are marked only after the insert succeeds. The update covers every
                        ' slip of kind '3' or above for the party up to the cutoff.
                        If FETCHCLS.exeSQL(SQLbuf, Nothing, Nothing) Then
                            SQLbuf = Nothing
                            SQLbuf = "update FS50 set FS50260 = '*'"
                            SQLbuf &= " where FS50010 >= '3'"
                            SQLbuf &= " and FS50040 <= '" & Trim(cmbDate.Text) & "'"
                            SQLbuf &= " and FS50070 = '" & FS10Array(CInt(I)).FS10010R & "'"
                            If FETCHCLS.exeSQL(SQLbuf, Nothing, Nothing) Then
                            Else
                                errProc("frmDbOpt-kaiZanUpdFS10", "データマーキングに失敗しました")
                            End If
                        Else
                            errProc("frmsysEnv-kaiZanUpdFS10", "残高ファイル作成に失敗しました")
                        End If

                        ' Progress updates on every tenth party and on the last one, and DoEvents
                        ' keeps the main window painting.
                        If (I + 1) Mod 10 = 0 Or (I + 1) = FS10Array.Count Then
                            MellaVex.ToolStripStatusLabelCnt.Text = CStr(I + 1) & "件処理中です…"
                            MellaVex.ToolStripPrgBar.Value = I + 1
                            Application.DoEvents()
                        End If
                    Next
                    MellaVex.ToolStripPrgBar.Visible = False
                    MellaVex.ToolStripStatusLabelCnt.Text = Nothing
                Else
                    Exit Function
                End If  '"select * from FS10 order by FS10010"
            Else
                errProc(mySelf, "残高ファイル削除に失敗しました")
            End If  '"delete from trZan where trKub = '2'
            ' Also reached when the trZan delete failed, after that failure was logged.
            kaiZanUpdFS10 = True
        Catch ex As Exception
            Throw
        Finally
            Cursor.Current = Cursors.Default

        End Try
    End Function
    ''' <summary>
    ''' Builds, but does not run, a query for slips with FS50010 up to the given kind that have
    ''' FS50060 99, oldest first.
    ''' </summary>
    Private Function fetchSQL(ByVal 伝票区分 As String) As String
        Dim SQLbuf As String = Nothing
        Try
            SQLbuf = "select * from FS50 where FS50010 <= '" & 伝票区分 & "'"
            SQLbuf &= " and FS50060 = " & 99
            SQLbuf &= " order by FS50040"
            fetchSQL = SQLbuf
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function exeEnabled() As Boolean
        ' The threshold is parsed back from lbCnt's formatted text, such as "30,000".
        Dim cmbCount As Long = CLng(lbCnt.Text)
        Dim SQLbuf As String = Nothing
        Dim recCount As Long = 0
        Dim minDate As String = Nothing

        Try
            If opUri.Checked Then   '売掛
                SQLbuf = "select * from FS50 where FS50010 <= '2'"
                SQLbuf &= " and FS50040 <= '" & Trim(cmbDate.Text) & "'"
                SQLbuf &= " and FS50260 <> " & "'" & "*" & "'"   '圧縮済みマーク
            Else                    '買掛
                SQLbuf = "select * from FS50 where FS50010 >= '3'"
                SQLbuf &= " and FS50040 <= '" & Trim(cmbDate.Text) & "'"
                SQLbuf &= " and FS50260 <> " & "'" & "*" & "'"   '圧縮済みマーク
            End If
            SQLbuf &= " and FS50260 <> " & "'" & "*" & "'"   '圧縮済みマーク
            ' Counts uncompressed slips of the chosen side dated on or before the cutoff;
            ' fetchMeiDataCnt also returns the earliest date in minDate.
            recCount = FETCHCLS.fetchMeiDataCnt(SQLbuf, minDate)
            ' Nothing as a Long is 0, so zero rows leave the function at False.
            If recCount <> Nothing Then
                Dim monthCnt As Integer = DateDiff("m", Trim(cmbDate.Text), minDate)
                ' Example: with a threshold of 30000, 45000 slips enable the button. With DELMAX 1
                ' and 2 slips, the count passes the threshold but is under 3, so receivables show
                ' a message and stay disabled while payables are enabled.
                If recCount > cmbCount Then
                    If recCount >= CLng(3) Then
                        exeEnabled = True         '売掛の件数はデータが確定した上であれば件数制限は無い
                    Else
                        If opUri.Checked Then   '売掛
                            MsgBox("圧縮条件を満たしていない為処理できません", MsgBoxStyle.Exclamation, "データ圧縮")
                            exeEnabled = False
                        Else                    '買掛
                            exeEnabled = True
                        End If
                    End If
                    Exit Function
                End If
            End If
            exeEnabled = False
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds the yearly cutoff list from the first and last uncompressed slip dates of the chosen
    ''' side. Each cutoff keeps the leading part of the date and takes month FC00240K and day
    ''' FC00280Z, moving a year later if that string sorts before the slip date. Example, with dates
    ''' written yyyy/MM/dd and month 3, day 31: a first slip of 2019/05/10 gives 2020/03/31 and a
    ''' last slip of 2022/11/02 gives 2023/03/31.
    ''' </summary>
    Private Function arraySet(ByRef cmbArray() As String) As Boolean
        Dim SQLbuf As String = Nothing
        Dim dateBuf As String
        Dim dateDim() As String
        Dim dateParts() As String
        Dim minDim() As String
        Dim maxDim() As String
        Dim minDate As String = Nothing
        Dim maxDate As String = Nothing
        Dim setCnt As Integer
        Dim I As Integer

        If opUri.Checked Then   '売掛
            SQLbuf = "select * from FS50 where FS50010 <= '2'"
        Else                    '買掛
            SQLbuf = "select * from FS50 where FS50010 >= '3'"

        End If
        SQLbuf &= " and FS50260 <> " & "'" & "*" & "'"   '圧縮済みマーク
        SQLbuf &= " order by FS50040"
        dateParts = New String() {}
        Try
            ' The result is split on ";" into a first and a second date. The part before the first
            ' sMark in each is joined with the zero-padded FC00240K and FC00280Z. With no slips
            ' the fetch throws and the list stays empty.
            dateBuf = FETCHCLS.fetchMeiStartEnd(SQLbuf)
            dateDim = Split(dateBuf, ";")
            dateParts = Split(dateDim(0), sMark)
            minDate = dateParts(0) & sMark
            minDate &= zeroAdd(FC00240K) & sMark
            minDate &= zeroAdd(FC00280Z)
            dateParts = Split(dateDim(1), sMark)
            maxDate = dateParts(0) & sMark
            maxDate &= zeroAdd(FC00240K) & sMark
            maxDate &= zeroAdd(FC00280Z)
            If minDate < dateDim(0) Then
                minDate = DateAdd("yyyy", 1, minDate)
            End If
            If maxDate < dateDim(1) Then
                maxDate = DateAdd("yyyy", 1, maxDate)
            End If
            ' In that example setCnt is 3, giving 2020/03/31, 2021/03/31 and 2022/03/31. When both
            ' ends land on the same cutoff, setCnt is 0, the array is empty, reading cmbArray(0)
            ' throws, and the function returns False.
            setCnt = DateDiff("yyyy", minDate, maxDate)
            Dim fromToData() As String = New String() {}
            Dim I2 As Integer = 0
            Dim dStr As String = Nothing
            ReDim cmbArray(setCnt - 1)
            For I2 = 0 To setCnt - 1
                cmbArray(I2) = DateAdd("yyyy", CDbl(I2), minDate)
            Next
            ' The first entry is the earliest cutoff and is kept for fromToEnd in
            ' btnCompress_Click.
            strfisrtDate = cmbArray(0)
            arraySet = True
        Catch ex As Exception
            arraySet = False
        End Try
    End Function
    ''' <summary>
    ''' Pads only one-character values, so "3" becomes "03". Longer strings pass through unchanged,
    ''' and so does an empty value, since Len of Nothing is 0.
    ''' </summary>
    Private Function zeroAdd(ByVal strDat As String) As String
        zeroAdd = Nothing
        Try
            If Len(strDat) = 1 Then
                zeroAdd = "0" & strDat
            Else
                zeroAdd = strDat
            End If
            Exit Function
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Sub cmbDateSet()
        Dim minMaxDate() As String = New String() {}
        Dim I As Integer

        Try
            ' The list is cleared first, so when arraySet fails the combo stays empty. Callers
            ' compute exeEnabled themselves afterwards.
            cmbDate.Items.Clear()
            If arraySet(minMaxDate) Then
                If minMaxDate.Count > 0 Then
                    ' The handler is detached while filling, so selecting index 0 does not run
                    ' exeEnabled an extra time. It is reattached once the list is filled.
                    RemoveHandler cmbDate.SelectedIndexChanged, AddressOf cmbDate_SelectedIndexChanged
                    With cmbDate
                        For I = 0 To UBound(minMaxDate)
                            .Items.Add(minMaxDate(I))
                        Next
                        .SelectedIndex = 0
                    End With
                    AddHandler cmbDate.SelectedIndexChanged, AddressOf cmbDate_SelectedIndexChanged
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
