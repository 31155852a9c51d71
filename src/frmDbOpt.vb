''' <summary>
''' Lets the user run database optimization from a menu item and, on the other tabs, compress FS50
''' slip rows dated before ftoDate.startDay into per-code balances in trZan. Load reads a row-count
''' threshold into lngMaxDataCnt. Switching tabs calls uriDatafromTo and kaiDatafromTo. Each finds
''' the start day from the latest FS50060 = 99 row through fetchSQL and fromToEnd, and enables its
''' execute button only when three or more months separate the two dates and the open row count
''' reaches the threshold. An execute button runs uriZanUpd or kaiZanUpd, which read the open rows
''' sorted by code and date and pass them to uriZanUpdFT10 or kaiZanUpdFS10. Those walk every master
''' record, apply the rows' signed amounts and tax to the previous balance, rewrite one trZan row
''' per code and mark the consumed FS50 rows with '*' so later reads skip them.
''' </summary>
Public Class frmDbOpt
    ''' <summary>
    ''' Row-count threshold for enabling the compression buttons, read from DELMAX at load; 0 or a
    ''' missing value falls back to 30000. uriDatafromTo and kaiDatafromTo compare with &gt;=, so a
    ''' count equal to the threshold already enables a button.
    ''' </summary>
    Dim lngMaxDataCnt As Long = 0

    ''' <summary>
    ''' Disposes the form as it closes; a failure goes to errProc with the handler name instead of
    ''' escaping the event.
    ''' </summary>
    Private Sub frmDbOpt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.Dispose()
        Catch ex As System.Exception
            errProc("frmDbOpt-FormClosing", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the threshold, builds the two menu items, fills the explanatory texts and starts with
    ''' both compression buttons disabled.
    ''' </summary>
    Private Sub frmDbOpt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim stpath As String = Nothing
        Try
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            stpath = COMMONMDL.IniFileRead("ARTeMiS", "DELMAX", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))
            ' In VB an empty string compares equal to Nothing, so a missing and an empty DELMAX
            ' value both become "0" here. Example: DELMAX=50000 gives a threshold of 50000, while
            ' DELMAX=0 or empty gives 30000. A non-numeric value makes CLng throw, and the Catch
            ' passes it to errProc with the rest of the setup left undone.
            If stpath = Nothing Then
                stpath = "0"
            End If
            ' Any non-zero value, negative ones included, is taken as it stands.
            If CLng(stpath) <> 0 Then
                lngMaxDataCnt = CLng(stpath)
            Else
                lngMaxDataCnt = 30000
            End If

            ' The execute item is built in code and wired to menuOk_Click below; Ctrl+J triggers
            ' the same handler.
            Dim mnMente As New ToolStripMenuItem
            With mnMente
                .Text = "実行(&J)"
                .ShortcutKeys = CType((Keys.Control Or Keys.J), Keys)
            End With
            Me.MenuStrip.Items.Add(mnMente)

            ' The close item is wired to menuEnd_Click, which disposes the form; Ctrl+X is bound
            ' to it as its shortcut.
            Dim mnClose As New ToolStripMenuItem
            With mnClose
                .Text = "閉じる(&X)"
                .ShortcutKeys = CType((Keys.Control Or Keys.X), Keys)
            End With
            Me.MenuStrip.Items.Add(mnClose)

            AddHandler mnMente.Click, AddressOf menuOk_Click
            AddHandler mnClose.Click, AddressOf menuEnd_Click

            txtMdb.Text = "定期的に使用しているデータベース(hk.mdb)を最適化します。" & vbCrLf
            txtMdb.Text &= vbCrLf
            txtMdb.Text &= "最適化を行うことによりデータベースの不要な領域を削除する"
            txtMdb.Text &= "ことでデータベース容量の軽減とシステム実行速度が向上します。"
            lbMsg.Text = "【全てのＰＣで業務を停止してから実行して下さい】"

            lbCom.Text = "売掛・買掛伝票データの圧縮処理を行います、" & vbCrLf
            lbCom.Text &= "圧縮対象データより残高を更新して"
            lbCom.Text &= "処理速度を向上します。" & vbCrLf
            lbCom.Text &= "対象データは前期までの伝票明細です" & vbCrLf
            ' Shows the same threshold that is later compared in uriDatafromTo and kaiDatafromTo,
            ' with thousands separators, so 30000 appears as 30,000.
            lbCom.Text &= "(対象件数" & Format(lngMaxDataCnt, "#,##0") & "件以上)" & vbCrLf
            lbCom.Text &= "実行後処理済の売掛・買掛管理資料は出力不可となります。"

            ' Only selTab_Click, through uriDatafromTo and kaiDatafromTo, turns these on, so
            ' compression can't start before the range and count checks have run.
            Me.btnUriExe.Enabled = False
            Me.btnKaiExe.Enabled = False

            ' Ticked by default, so the execute handlers refuse to compress while matching
            ' unsettled bill rows exist.
            chk手形.Checked = True

        Catch ex As System.Exception
            errProc("frmDbOpt-Load", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Receivable compression: derives the start day from the latest FS50060 = 99 row with FS50010
    ''' &lt;= '2', optionally refuses when unsettled bill rows precede it, asks for confirmation and
    ''' runs uriZanUpd. On success the button is disabled so the same range isn't compressed twice
    ''' from this screen.
    ''' </summary>
    Private Sub btnUriExe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUriExe.Click
        Dim arrList As New ArrayList
        Dim ftoDate As New fromToDate
        Dim msgStr As String = Nothing
        Dim lckobj As New Object
        Dim uriKaiType As String = "2"
        Dim strSQL As String = Nothing

        Try
            ' fetchSQL sorts by FS50040, so the last list element holds the latest date and
            ' fromToEnd derives ftoDate from it. A False from fetchMei ends the handler without a
            ' message.
            If FETCHCLS.fetchMei(fetchSQL(uriKaiType), arrList) Then
                If fromToEnd(arrList(arrList.Count - 1).FS50040R, ftoDate, False) Then
                    If chk手形.Checked Then
                        strSQL = Nothing
                        ' Looks for rows with FS50010 = '2', FS50020 = '5', FS50060 not 99 and
                        ' FS50260 neither '1' nor '*', dated before the start day. Any such row
                        ' aborts the run with a warning before the confirmation dialog appears.
                        strSQL = "select * from FS50 Where FS50010 = '2'"
                        strSQL &= " and FS50040 < '" & ftoDate.startDay & "'"
                        strSQL &= " and FS50020 = '5'"
                        strSQL &= " and FS50060 <> " & CStr(99)
                        strSQL &= " and FS50260 <> '1'"
                        strSQL &= " and FS50260 <> '*'"
                        If FETCHCLS.tbDataCnt(strSQL) <> 0 Then
                            MsgBox("受取未決済手形データが存在します", MsgBoxStyle.Exclamation, "ARTeMiS")
                            Exit Sub
                        End If
                    End If
                    ' The MsgBoxResult is stored in a String and compared with vbYes; answering No
                    ' leaves the data untouched and the button enabled.
                    msgStr = MsgBox(ftoDate.startDay & "以前の売掛データ圧縮を行います", CType(MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, MsgBoxStyle), "ARTeMiS")
                    If msgStr = vbYes Then
                        ' uriZanUpd as shown returns True or throws; an exception is caught below
                        ' and passed to errProc, with the button left enabled.
                        If uriZanUpd(ftoDate) Then
                            Me.btnUriExe.Enabled = False
                        Else
                            errProc("frmDbOpt-btnUriExe_Click", "データコンプレスに失敗しました")
                        End If
                    End If
                Else
                    errProc("frmDbOpt-btnUriExe_Click", "日付範囲取得に失敗しました")
                End If
            End If
        Catch ex As System.Exception
            errProc("frmDbOpt-btnUriExe_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Payable counterpart of btnUriExe_Click: fetchSQL("3") supplies the latest FS50060 = 99 row,
    ''' the bill test uses FS50010 = '4', and kaiZanUpd runs after confirmation.
    ''' </summary>
    Private Sub btnKaiExe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKaiExe.Click
        Dim arrList As New ArrayList
        Dim ftoDate As New fromToDate
        Dim msgStr As String = Nothing
        Dim lckobj As New Object
        Dim 売掛 As String = Nothing
        Dim 買掛 As String = "3"
        Dim strSQL As String = Nothing

        Try
            ' fetchSQL compares with <=, so for "3" the latest date is taken over rows whose
            ' FS50010 is '3' or lower, receivable rows included.
            If FETCHCLS.fetchMei(fetchSQL(買掛), arrList) Then
                If fromToEnd(arrList(arrList.Count - 1).FS50040R, ftoDate, False) Then
                    If chk手形.Checked Then
                        strSQL = Nothing
                        ' Same bill test as the receivable side, but for FS50010 = '4'; a non-zero
                        ' count stops the run before any data is changed.
                        strSQL = "select count(*) from FS50 Where FS50010 = '4'"
                        strSQL &= " and FS50040 < '" & ftoDate.startDay & "'"
                        strSQL &= " and FS50020 = '5'"
                        strSQL &= " and FS50060 <> " & CStr(99)
                        strSQL &= " and FS50260 <> '1'"
                        strSQL &= " and FS50260 <> '*'"
                        If FETCHCLS.tbDataCnt(strSQL) <> 0 Then
                            MsgBox("支払未決済手形データが存在します", MsgBoxStyle.Exclamation, "ARTeMiS")
                            Exit Sub
                        End If
                    End If
                    msgStr = MsgBox(ftoDate.startDay & "以前の買掛データ圧縮を行います", CType(MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, MsgBoxStyle), "ARTeMiS")
                    If msgStr = vbYes Then
                        ' Disabled only after a successful run; a cancelled dialog or an exception
                        ' leaves the button enabled.
                        If kaiZanUpd(ftoDate) Then
                            Me.btnKaiExe.Enabled = False
                        Else
                            errProc("frmDbOpt-btnKaiExe_Click", "データコンプレスに失敗しました")
                        End If
                    End If
                Else
                    errProc("frmDbOpt-btnKaiExe_Click", "日付範囲取得に失敗しました")
                End If
            End If
        Catch ex As System.Exception
            errProc("frmDbOpt-btnKaiExe_Click", ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' On tab 0 the first menu item stays usable and both compression buttons are disabled. Any
    ''' other tab disables that item and recomputes which compression buttons to enable.
    ''' </summary>
    Private Sub selTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selTab.Click
        Try
            If Me.selTab.SelectedIndex = 0 Then
                MenuStrip.Items.Item(0).Enabled = True
                Me.btnUriExe.Enabled = False
                Me.btnKaiExe.Enabled = False
            Else
                MenuStrip.Items.Item(0).Enabled = False
                ' kaiDatafromTo runs only after uriDatafromTo returns True; each sets the wait
                ' cursor itself and restores it in its Finally.
                If uriDatafromTo() Then
                    If Not kaiDatafromTo() Then
                        errProc("frmDbOpt-selTab_Click", "圧縮範囲表示に失敗しました")
                    End If
                Else
                    errProc("frmDbOpt-selTab_Click", "圧縮範囲表示に失敗しました")
                End If
            End If
        Catch ex As System.Exception
            errProc("frmDbOpt-selTab_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Runs dbOpt after a Yes answer. A False result and any exception are both reported through
    ''' errProc, and the form stays open.
    ''' </summary>
    Private Sub menuOk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim msgStr As String = Nothing
        Dim strPath As String = Nothing
        Try
            msgStr = MsgBox("ﾃﾞｰﾀﾍﾞｰｽ最適化を開始します", CType(MsgBoxStyle.YesNo Or MsgBoxStyle.Information, MsgBoxStyle), "データベース最適化")
            If msgStr = vbYes Then
                If Not dbOpt() Then
                    errProc("frmDbOpt-menuOk_Click", "MDB最適化に失敗しました")
                End If
            End If
        Catch ex As System.Exception
            errProc("frmZaikoMei-menuOk_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form by disposing it; a failure is reported through errProc.
    ''' </summary>
    Private Sub menuEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Dispose()
        Catch ex As System.Exception
            errProc("frmZaikoMei-menuEnd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether receivable compression is offered. It needs three or more calendar months
    ''' between ftoDate.startDay and the latest FS50060 = 99 date, and at least lngMaxDataCnt
    ''' unmarked rows with FS50010 &lt;= '2' before the start day; otherwise btnUriExe is disabled.
    ''' Returns True when no exception occurs and rethrows otherwise, after Finally restores the
    ''' cursor.
    ''' </summary>
    Private Function uriDatafromTo() As Boolean
        Dim uriKaiSQL As String = Nothing
        Dim arrList As New ArrayList
        Dim ftoDate As New fromToDate
        Dim lngDataCnt As Long = Nothing

        Dim uriKaiType As String = "2"

        Try
            Cursor.Current = Cursors.WaitCursor
            ' A True from fetchMei is relied on to mean the list holds at least one row, since its
            ' last element is read directly.
            If FETCHCLS.fetchMei(fetchSQL(uriKaiType), arrList) Then
                If fromToEnd(arrList(arrList.Count - 1).FS50040R, ftoDate, False) Then
                    ' DateDiff with "m" counts month boundaries crossed, not elapsed days. A start
                    ' day in month 4 and a latest date anywhere in month 7 of the same year give 3
                    ' and pass; month 4 to month 6 gives 2 and disables the button.
                    If CInt(DateDiff("m", ftoDate.startDay, arrList(arrList.Count - 1).FS50040R)) >= 3 Then

                        uriKaiSQL = Nothing
                        ' Counts every row before the start day that isn't marked '*', with no
                        ' FS50060 filter. Rows already compressed by uriZanUpdFT10 therefore no
                        ' longer count toward the threshold.
                        uriKaiSQL = "select * from FS50 Where FS50010 <= '2'"
                        uriKaiSQL &= " and FS50040 < '" & ftoDate.startDay & "'"
                        uriKaiSQL &= " and FS50260 <> '*'"
                        lngDataCnt = FETCHCLS.tbDataCnt(uriKaiSQL)

                        '閾値チェック
                        If lngDataCnt >= lngMaxDataCnt Then
                            ' Example: with the default 30000, exactly 30000 rows enable the
                            ' button and 29999 disable it.
                            Me.btnUriExe.Enabled = True
                        Else
                            Me.btnUriExe.Enabled = False
                        End If
                    Else
                        Me.btnUriExe.Enabled = False
                    End If
                Else
                    ' When fromToEnd fails, the button keeps its previous state, which after Load
                    ' or tab 0 is disabled.
                    errProc("frmDbOpt-uriDatafromTo", "日付範囲取得に失敗しました")

                End If
            End If
            uriDatafromTo = True
        Catch
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Payable twin of uriDatafromTo: the same three-month and threshold rules apply, but the count
    ''' covers rows with FS50010 &gt;= '3' and the result drives btnKaiExe.
    ''' </summary>
    Private Function kaiDatafromTo() As Boolean
        Dim uriKaiSQL As String = Nothing
        Dim arrList As New ArrayList
        Dim ftoDate As New fromToDate
        Dim lngDataCnt As Long = Nothing
        Dim 買掛 As String = "3"

        Try
            Cursor.Current = Cursors.WaitCursor
            If FETCHCLS.fetchMei(fetchSQL(買掛), arrList) Then
                If fromToEnd(arrList(arrList.Count - 1).FS50040R, ftoDate, False) Then
                    If CInt(DateDiff("m", ftoDate.startDay, arrList(arrList.Count - 1).FS50040R)) >= 3 Then

                        uriKaiSQL = Nothing
                        ' String comparison on FS50010, so '3', '4' and any higher code count
                        ' here, mirroring the <= '2' range of the receivable side.
                        uriKaiSQL = "select * from FS50 Where FS50010 >= '3'"
                        uriKaiSQL &= " and FS50040 < '" & ftoDate.startDay & "'"
                        uriKaiSQL &= " and FS50260 <> '*'"
                        lngDataCnt = FETCHCLS.tbDataCnt(uriKaiSQL)

                        If lngDataCnt >= lngMaxDataCnt Then
                            Me.btnKaiExe.Enabled = True
                        Else
                            Me.btnKaiExe.Enabled = False
                        End If
                    Else
                        Me.btnKaiExe.Enabled = False
                    End If
                Else
                    errProc("frmDbOpt-kaiDatafromTo", "日付範囲取得に失敗しました")
                End If
            End If

            kaiDatafromTo = True
        Catch
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Loads the unmarked receivable rows before the start day and the previous kind '1' trZan
    ''' balances, then delegates the rebuild to uriZanUpdFT10. Returns True unless an exception is
    ''' thrown; a False from fetchMei skips the work without a message.
    ''' </summary>
    Private Function uriZanUpd(ByRef ftoDate As fromToDate) As Boolean
        Dim uriKaiSQL As String = Nothing
        Dim FS50AR As New ArrayList
        Dim FS50IAR As New ArrayList
        Dim trZanR As New ArrayList
        Dim I_FS50 As Long = 0

        Try
            '残高ファイル読み込み
            uriKaiSQL = "select * from FS50 where FS50010 <= '2'"
            ' Ordering by FS50070 then FS50040 keeps each code's rows contiguous and in date
            ' order, and the IndexOf/LastIndexOf block search in uriZanUpdFT10 depends on that.
            ' Rows with FS50060 = 99 and rows already marked '*' are excluded.
            uriKaiSQL &= " and FS50040 < '" & ftoDate.startDay & "'"
            uriKaiSQL &= " and FS50060 <> " & CStr(99)
            uriKaiSQL &= " and FS50260 <> '*'"
            uriKaiSQL &= " order by FS50070,FS50040"
            If FETCHCLS.fetchMei(uriKaiSQL, FS50AR) Then
                ' FS50IAR is a parallel list of FS50070 codes with the same length and order as
                ' FS50AR, so an index found in it addresses the matching row.
                For I_FS50 = 0 To FS50AR.Count - 1
                    FS50IAR.Add(FS50AR.Item(I_FS50).FS50070R)
                Next
                uriKaiSQL = Nothing
                ' The old kind '1' balances must be read here, before uriZanUpdFT10 deletes them,
                ' because they become the starting balances. The fetchtrZan result isn't checked,
                ' and an empty list makes every code start from its master value.
                uriKaiSQL = "select * from trZan where trKub= '1'"
                uriKaiSQL &= " order by trCode"
                FETCHCLS.fetchtrZan(uriKaiSQL, trZanR)
                If uriZanUpdFT10(FS50AR, FS50IAR, trZanR, ftoDate) Then
                    MsgBox("売掛データ圧縮処理が完了しました", MsgBoxStyle.Information, "ARTeMiS")
                Else
                    errProc("frmDbOpt-uriZanUpd", "データコンプレスに失敗しました")
                End If
            End If

            uriZanUpd = True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the kind '1' trZan rows. It deletes them, then for each FT10 record in code order
    ''' starts from the previous trZan balance (or FT10170R when there is none), applies the code's
    ''' FS50 rows and tax, inserts one new row and marks those FS50 rows '*'. Returns False when the
    ''' selTax step fails and True otherwise; delete, insert and mark failures go to errProc without
    ''' stopping the loop.
    ''' </summary>
    Private Function uriZanUpdFT10(ByRef FS50ArrayList As ArrayList, _
                                      ByRef FS50IndexArray As ArrayList, _
                                      ByRef trZanR As ArrayList, _
                                      ByRef ftoDate As fromToDate) As Boolean
        Dim uriKaiSQL As String = Nothing
        Dim FT10ArrayList As New ArrayList
        Dim FT10IndexArray As New ArrayList
        Dim trZanIndexArray As New ArrayList
        Dim intZanIndex As Long = 0

        Dim intFS50Start As Long = Nothing
        Dim intFS50End As Long = Nothing
        Dim ftoArrangeDt As New ArrayList
        Dim intFT10 As Long = 0
        Dim intFS50 As Long = Nothing

        Dim lngZan As Long = Nothing
        Dim booBeforeTaxFlg As Boolean = False
        Dim booZanarrFlg As Boolean = False
        Dim lngZeiZan As Long = Nothing
        Dim strStartDate As String = Nothing

        Dim intTaxCnt As Integer = Nothing
        Dim lngInsCnt As Single = Nothing
        Try
            '売掛先マスタデータ読み込み
            uriKaiSQL = Nothing
            ' Deleting first means a rerun replaces each code's balance rather than duplicating
            ' it; the earlier values survive only in the trZanR list passed in.
            uriKaiSQL = "delete from trZan where trKub = '1'"
            If FETCHCLS.exeSQL(uriKaiSQL, Nothing, Nothing) Then
                uriKaiSQL = "select * from FT10 order by FT10010"
                If FETCHCLS.fetchFT10(uriKaiSQL, FT10ArrayList) Then
                    For intFT10 = 0 To FT10ArrayList.Count - 1
                        FT10IndexArray.Add(FT10ArrayList(intFT10).FT10010R)
                    Next
                    If trZanR.Count <> 0 Then
                        ' trZanIndexArray mirrors trZanR, so IndexOf on a code gives the index of
                        ' its previous balance row.
                        For intFT10 = 0 To trZanR.Count - 1
                            trZanIndexArray.Add(trZanR(intFT10).trCode)
                        Next
                    End If
                    Cursor.Current = Cursors.WaitCursor
                    ' The MellaVex progress bar is sized to the number of master records and
                    ' advanced per record below.
                    With My.Forms.MellaVex.ToolStripPrgBar
                        .Visible = True
                        .Maximum = FT10ArrayList.Count
                    End With
                    For intFT10 = 0 To FT10ArrayList.Count - 1
                        booBeforeTaxFlg = False
                        ' A previous trZan balance wins over FT10170R, so balances carry forward
                        ' across repeated compressions. Example: a code with a trZan balance of
                        ' 120000 and an FT10170R of 80000 starts at 120000.
                        intZanIndex = trZanIndexArray.IndexOf(FT10ArrayList(intFT10).FT10010R)
                        If Not intZanIndex = -1 Then
                            lngZan = trZanR(intZanIndex).trZan
                        Else
                            lngZan = FT10ArrayList(intFT10).FT10170R
                        End If
                        ' Because FS50 rows are sorted by code, IndexOf and LastIndexOf give the
                        ' first and last index of this code's block; a code with no rows yields -1
                        ' for both.
                        intFS50Start = FS50IndexArray.IndexOf(FT10ArrayList(intFT10).FT10010R)
                        intFS50End = FS50IndexArray.LastIndexOf(FT10ArrayList(intFT10).FT10010R)
                        If Not intFS50Start = -1 And Not intFS50End = -1 Then
                            For intFS50 = intFS50Start To intFS50End
                                ' Runs once per code, on the block's first row: beforeTax fills
                                ' ftoArrangeDt from that row's date, and the indices are narrowed
                                ' by arrayStartIndex and arrayEndIndex. The For bounds were fixed
                                ' when the loop began, so the narrowed values only reach selTax,
                                ' not the iteration range.
                                If Not booBeforeTaxFlg Then
                                    '集範囲を取得します
                                    booZanarrFlg = beforeTax(FC00280Z, FS50ArrayList(intFS50).FS50040R, ftoDate, ftoArrangeDt, False)
                                    intFS50Start = arrayStartIndex(FS50ArrayList, ftoArrangeDt, intFS50Start)
                                    intFS50End = arrayEndIndex(FS50ArrayList, ftoArrangeDt, intFS50End)
                                    booBeforeTaxFlg = True
                                End If
                                ' Rows that isZei doesn't flag change the running balance. Flagged
                                ' rows are summed into lngZeiZan with the sign cmpMark gives for
                                ' their FS50010/FS50020 pair, and that sum is applied after the
                                ' block.
                                If Not isZei(FS50ArrayList(intFS50).FS50120R) Then
                                    ' Only rows whose FS50170R is "1" or "3" go through selTax. A
                                    ' False from selTax, or narrowed indices of -1, end the
                                    ' rebuild with False after the kind '1' rows were deleted and
                                    ' earlier codes rewritten.
                                    If (FS50ArrayList(intFS50).FS50170R = "1" Or _
                                        FS50ArrayList(intFS50).FS50170R = "3") Then
                                        If Not intFS50Start = -1 And Not intFS50End = -1 Then
                                            If selTax(FT10ArrayList(intFT10).FT10160R, _
                                                      FS50ArrayList(intFS50).FS50040R, _
                                                      FS50ArrayList(intFS50).FS50010R, _
                                                      FS50ArrayList(intFS50).FS50020R, _
                                                      FS50ArrayList(intFS50).FS50200R, _
                                                      FS50ArrayList(intFS50).FS50170R, _
                                                      ftoArrangeDt, _
                                                      False, _
                                                      intFS50Start, intFS50End, _
                                                      False) Then
                                            Else
                                                uriZanUpdFT10 = False
                                                Exit Function
                                            End If
                                        Else
                                            uriZanUpdFT10 = False
                                            Exit Function
                                        End If
                                    End If
                                    'zandk c/d
                                    Select Case FS50ArrayList(intFS50).FS50010R
                                        ' Sign rule: FS50010 "1" adds for FS50020 "1" and
                                        ' subtracts for "2" or "3", and other FS50020 values leave
                                        ' the balance unchanged. FS50010 "2" always subtracts.
                                        ' Example: a start of 100000, a 1/1 row of 50000 and a
                                        ' type 2 row of 30000 end at 120000.
                                        Case "1"
                                            Select Case FS50ArrayList(intFS50).FS50020R
                                                Case "1"
                                                    lngZan += FS50ArrayList(intFS50).FS50200R
                                                Case "2"
                                                    lngZan -= FS50ArrayList(intFS50).FS50200R
                                                Case "3"
                                                    lngZan -= FS50ArrayList(intFS50).FS50200R
                                            End Select
                                        Case "2"
                                            lngZan -= FS50ArrayList(intFS50).FS50200R
                                    End Select

                                Else 'is tax
                                    'if tax add taxtotal
                                    lngZeiZan += FS50ArrayList(intFS50).FS50200R * cmpMark(FS50ArrayList(intFS50).FS50010R, FS50ArrayList(intFS50).FS50020R)
                                End If
                            Next
                        Else
                            'no data in FS50
                            ftoArrangeDt.Clear()
                        End If

                        ' A code with no rows first had its period list cleared, so the previous
                        ' code's periods aren't reused here. When blnZei(FT10160R) is True the
                        ' collected row tax is added as it is; otherwise it is discarded and
                        ' seiZei recomputes tax per period. lngZeiZan is reset in both branches,
                        ' so it never carries into the next code.
                        If blnZei(FT10ArrayList(intFT10).FT10160R) Then 'not tax in ft10
                            lngZan += lngZeiZan
                            lngZeiZan = 0
                        Else 'tax in ft10
                            lngZeiZan = 0
                            If Not ftoArrangeDt.Count < 1 Then 'use can arrangement data
                                If ftoArrangeDt.Count > 1 Then
                                    ' Index 0 of ftoArrangeDt is skipped. With three entries
                                    ' seiZei runs for indices 1 and 2; with one entry nothing is
                                    ' added.
                                    For intTaxCnt = 1 To ftoArrangeDt.Count - 1
                                        'insert a mount to zan
                                        lngZan += seiZei(ftoArrangeDt, intTaxCnt, FT10ArrayList(intFT10).FT10040R)
                                    Next
                                End If
                            End If
                        End If
                        'temporary table insert
                        'shimebi default ftodate-1day
                        strStartDate = DateAdd("d", -1, ftoDate.startDay)
                        ' DateAdd returns a Date that is turned into text with the current
                        ' culture. With a year/month/day short date, the Left(…, 7) below keeps
                        ' just the year and month of the day before the start day.
                        uriKaiSQL = Nothing
                        ' One row per master record, even one with no FS50 rows, so every code
                        ' gets a balance for the new starting point.
                        uriKaiSQL = "insert into trZan(trKub,trCode,trShime,trDate,trZan) values("
                        uriKaiSQL &= "'1',"
                        uriKaiSQL &= "'" & FT10ArrayList(intFT10).FT10010R & "'" & ","
                        uriKaiSQL &= "'" & FT10ArrayList(intFT10).FT10140R & "'" & ","
                        uriKaiSQL &= "'" & Strings.Left(strStartDate, 7) & "',"
                        uriKaiSQL &= lngZan & ")"
                        If FETCHCLS.exeSQL(uriKaiSQL, Nothing, Nothing) Then
                            '売掛管理削除
                            uriKaiSQL = Nothing
                            ' Marks this code's rows before the start day so the reads and counts
                            ' above skip them next time. Unlike the read in uriZanUpd, this update
                            ' doesn't exclude FS50060 = 99, so those rows are marked too.
                            uriKaiSQL = "update FS50 set FS50260 = '*'"
                            uriKaiSQL &= " where FS50010 <= '2'"
                            uriKaiSQL &= " and FS50040 < '" & ftoDate.startDay & "'"
                            uriKaiSQL &= " and FS50070 = '" & FT10ArrayList(intFT10).FT10010R & "'"
                            If Not FETCHCLS.exeSQL(uriKaiSQL, Nothing, Nothing) Then
                                errProc("frmDbOpt-uriZanUpdFT10", "データマーキングに失敗しました")
                            End If
                        Else
                            errProc("frmDbOpt-uriZanUpdFT10", "残高ファイル作成に失敗しました")
                        End If
                        ' Progress refreshes every tenth record and on the last one; with 23
                        ' records, updates happen at 10, 20 and 23. DoEvents lets the status bar
                        ' repaint during the long loop.
                        lngInsCnt = (intFT10 + 1) Mod 10
                        If lngInsCnt = 0 Or intFT10 + 1 = FT10ArrayList.Count Then
                            With My.Forms.MellaVex
                                .ToolStripStatusLabelCnt.Text = intFT10 + 1 & "件処理中です…"
                                .ToolStripPrgBar.Value = intFT10 + 1
                                Application.DoEvents()
                            End With
                        End If
                    Next intFT10
                    ' Hidden only after a normal finish; an early Exit Function or an exception
                    ' leaves the bar visible, while Finally still restores the cursor.
                    With My.Forms.MellaVex
                        .ToolStripPrgBar.Visible = False
                        .ToolStripStatusLabelCnt.Text = Nothing
                    End With
                End If
            Else
                errProc("frmDbOpt-uriZanUpdFT10", "残高ファイル削除に失敗しました")
            End If
            uriZanUpdFT10 = True
        Catch
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Payable counterpart of uriZanUpd: reads unmarked rows with FS50010 &gt;= '3' and the kind
    ''' '2' trZan balances, then hands them to kaiZanUpdFS10.
    ''' </summary>
    Private Function kaiZanUpd(ByRef ftoDate As fromToDate) As Boolean
        Dim uriKaiSQL As String = Nothing
        Dim FS50AR As New ArrayList
        Dim FS50IAR As New ArrayList
        Dim trZanR As New ArrayList
        Dim I_FS50 As Long = 0

        Try
            '残高ファイル読み込み
            uriKaiSQL = "select * from FS50 where FS50010 >= '3'"
            ' Same ordering contract as the receivable read: rows grouped by FS50070 and in date
            ' order, with FS50060 = 99 and '*' rows excluded.
            uriKaiSQL &= " and FS50040 < '" & ftoDate.startDay & "'"
            uriKaiSQL &= " and FS50060 <> " & CStr(99)
            uriKaiSQL &= " and FS50260 <> '*'"
            uriKaiSQL &= " order by FS50070,FS50040"
            If FETCHCLS.fetchMei(uriKaiSQL, FS50AR) Then
                For I_FS50 = 0 To FS50AR.Count - 1
                    FS50IAR.Add(FS50AR.Item(I_FS50).FS50070R)
                Next
                uriKaiSQL = Nothing
                ' Read before kaiZanUpdFS10 deletes the kind '2' rows, since these values become
                ' the starting balances.
                uriKaiSQL = "select * from trZan where trKub= '2'"
                uriKaiSQL &= " order by trCode"
                FETCHCLS.fetchtrZan(uriKaiSQL, trZanR)
                If kaiZanUpdFS10(FS50AR, FS50IAR, trZanR, ftoDate) Then
                    MsgBox("買掛データ圧縮処理が完了しました", MsgBoxStyle.Information, "ARTeMiS")
                Else
                    errProc("frmDbOpt-kaiZanUpd", "データコンプレスに失敗しました")
                End If
            End If

            kaiZanUpd = True
        Catch
            Throw
        End Try
    End Function



    ''' <summary>
    ''' Payable version of uriZanUpdFT10, driven by the FS10 master. It rebuilds the kind '2' trZan
    ''' rows from the previous balance or FS10170R plus the code's FS50 rows and tax, and marks the
    ''' consumed rows '*'; its return and error rules are the same.
    ''' </summary>
    Private Function kaiZanUpdFS10(ByRef FS50ArrayList As ArrayList, _
                                     ByRef FS50IndexArray As ArrayList, _
                                     ByRef trZanR As ArrayList, _
                                     ByRef ftoDate As fromToDate) As Boolean

        Dim uriKaiSQL As String = Nothing
        Dim FS10ArrayList As New ArrayList
        Dim FS10IndexArray As New ArrayList
        Dim trZanIndexArray As New ArrayList
        Dim intZanIndex As Long = 0

        Dim intFS50Start As Long = Nothing
        Dim intFS50End As Long = Nothing
        Dim ftoArrangeDt As New ArrayList
        Dim intFS10 As Long = 0
        Dim intFS50 As Long = Nothing

        Dim lngZan As Long = Nothing
        Dim booBeforeTaxFlg As Boolean = False
        Dim booZanarrFlg As Boolean = False
        Dim lngZeiZan As Long = Nothing
        Dim strStartDate As String = Nothing

        Dim intTaxCnt As Integer = Nothing
        Dim lngInsCnt As Single = Nothing
        Try
            '買掛先マスタデータ読み込み
            uriKaiSQL = Nothing

            uriKaiSQL = "delete from trZan where trKub = '2'"
            If FETCHCLS.exeSQL(uriKaiSQL, Nothing, Nothing) Then
                uriKaiSQL = "select * from FS10 order by FS10010"
                If FETCHCLS.fetchFS10(uriKaiSQL, FS10ArrayList) Then
                    For intFS10 = 0 To FS10ArrayList.Count - 1
                        FS10IndexArray.Add(FS10ArrayList(intFS10).FS10010R)
                    Next
                    If trZanR.Count <> 0 Then
                        For intFS10 = 0 To trZanR.Count - 1
                            trZanIndexArray.Add(trZanR(intFS10).trCode)
                        Next
                    End If
                    Cursor.Current = Cursors.WaitCursor
                    With My.Forms.MellaVex.ToolStripPrgBar
                        .Visible = True
                        .Maximum = FS10ArrayList.Count
                    End With
                    For intFS10 = 0 To FS10ArrayList.Count - 1

                        booBeforeTaxFlg = False
                        ' A previous kind '2' balance takes priority over FS10170R, as on the
                        ' receivable side.
                        intZanIndex = trZanIndexArray.IndexOf(FS10ArrayList(intFS10).FS10010R)
                        If Not intZanIndex = -1 Then
                            lngZan = trZanR(intZanIndex).trZan
                        Else
                            lngZan = FS10ArrayList(intFS10).FS10170R
                        End If
                        ' Block bounds for this code within the code-sorted FS50 list, or -1 for
                        ' both when the code has no rows.
                        intFS50Start = FS50IndexArray.IndexOf(FS10ArrayList(intFS10).FS10010R)
                        intFS50End = FS50IndexArray.LastIndexOf(FS10ArrayList(intFS10).FS10010R)
                        If Not intFS50Start = -1 And Not intFS50End = -1 Then
                            For intFS50 = intFS50Start To intFS50End
                                ' Once per code: fills ftoArrangeDt and narrows the indices passed
                                ' to selTax; the For range stays as set on entry.
                                If Not booBeforeTaxFlg Then
                                    '集範囲を取得します
                                    booZanarrFlg = beforeTax(FC00280Z, FS50ArrayList(intFS50).FS50040R, ftoDate, ftoArrangeDt, False)
                                    intFS50Start = arrayStartIndex(FS50ArrayList, ftoArrangeDt, intFS50Start)
                                    intFS50End = arrayEndIndex(FS50ArrayList, ftoArrangeDt, intFS50End)
                                    booBeforeTaxFlg = True
                                End If
                                If Not isZei(FS50ArrayList(intFS50).FS50120R) Then
                                    If (FS50ArrayList(intFS50).FS50170R = "1" Or _
                                        FS50ArrayList(intFS50).FS50170R = "3") Then
                                        If Not intFS50Start = -1 And Not intFS50End = -1 Then
                                            If selTax(FS10ArrayList(intFS10).FS10160R, _
                                                      FS50ArrayList(intFS50).FS50040R, _
                                                      FS50ArrayList(intFS50).FS50010R, _
                                                      FS50ArrayList(intFS50).FS50020R, _
                                                      FS50ArrayList(intFS50).FS50200R, _
                                                      FS50ArrayList(intFS50).FS50170R, _
                                                      ftoArrangeDt, _
                                                      False, _
                                                      intFS50Start, intFS50End, _
                                                      False) Then
                                            Else
                                                kaiZanUpdFS10 = False
                                                Exit Function
                                            End If
                                        Else
                                            kaiZanUpdFS10 = False
                                            Exit Function
                                        End If
                                    End If
                                    'zandk c/d
                                    Select Case FS50ArrayList(intFS50).FS50010R
                                        ' Payable sign rule: FS50010 "3" adds for FS50020 "1" and
                                        ' subtracts for "2" or "3", and FS50010 "4" always
                                        ' subtracts. Other FS50010 values, which the >= '3' read
                                        ' can include, leave the balance unchanged.
                                        Case "3"
                                            Select Case FS50ArrayList(intFS50).FS50020R
                                                Case "1"
                                                    lngZan += FS50ArrayList(intFS50).FS50200R
                                                Case "2"
                                                    lngZan -= FS50ArrayList(intFS50).FS50200R
                                                Case "3"
                                                    lngZan -= FS50ArrayList(intFS50).FS50200R
                                            End Select
                                        Case "4"
                                            lngZan -= FS50ArrayList(intFS50).FS50200R

                                    End Select

                                Else 'is tax
                                    'if tax add taxtotal
                                    lngZeiZan += FS50ArrayList(intFS50).FS50200R * cmpMark(FS50ArrayList(intFS50).FS50010R, FS50ArrayList(intFS50).FS50020R)
                                End If
                            Next
                        Else
                            'no data in FS50
                            ftoArrangeDt.Clear()
                        End If

                        ' Same tax choice as the receivable side, keyed on blnZei(FS10160R); index
                        ' 0 of the period list is again skipped.
                        If blnZei(FS10ArrayList(intFS10).FS10160R) Then 'not tax in fs10
                            lngZan += lngZeiZan
                            lngZeiZan = 0
                        Else 'tax in fs10
                            lngZeiZan = 0
                            If Not ftoArrangeDt.Count < 1 Then 'use can arrangement data
                                If ftoArrangeDt.Count > 1 Then
                                    For intTaxCnt = 1 To ftoArrangeDt.Count - 1
                                        'insert a mount to zan
                                        lngZan += seiZei(ftoArrangeDt, intTaxCnt, FS10ArrayList(intFS10).FS10040R)
                                    Next
                                End If
                            End If
                        End If
                        'temporary table insert
                        'shimebi default ftodate-1day
                        strStartDate = DateAdd("d", -1, ftoDate.startDay)
                        uriKaiSQL = Nothing
                        uriKaiSQL = "insert into trZan(trKub,trCode,trShime,trDate,trZan) values("
                        ' Kind '2' holds payable balances; the row stores FS10140R and the
                        ' year-month of the day before the start day.
                        uriKaiSQL &= "'2',"
                        uriKaiSQL &= "'" & FS10ArrayList(intFS10).FS10010R & "'" & ","
                        uriKaiSQL &= "'" & FS10ArrayList(intFS10).FS10140R & "'" & ","
                        uriKaiSQL &= "'" & Strings.Left(strStartDate, 7) & "',"
                        uriKaiSQL &= lngZan & ")"
                        If FETCHCLS.exeSQL(uriKaiSQL, Nothing, Nothing) Then
                            '買掛管理削除
                            uriKaiSQL = Nothing
                            ' Marks only rows with FS50010 >= '3' for this code, FS50060 = 99 rows
                            ' included, so they drop out of later reads and counts.
                            uriKaiSQL = "update FS50 set FS50260 = '*'"
                            uriKaiSQL &= " where FS50010 >= '3'"
                            uriKaiSQL &= " and FS50040 < '" & ftoDate.startDay & "'"
                            uriKaiSQL &= " and FS50070 = '" & FS10ArrayList(intFS10).FS10010R & "'"
                            If Not FETCHCLS.exeSQL(uriKaiSQL, Nothing, Nothing) Then
                                errProc("frmDbOpt-kaiZanUpdFS10", "データマーキングに失敗しました")
                            End If
                        Else
                            errProc("frmDbOpt-kaiZanUpdFS10", "残高ファイル作成に失敗しました")
                        End If
                        ' Progress updates every tenth record and on the last one, as in
                        ' uriZanUpdFT10.
                        lngInsCnt = (intFS10 + 1) Mod 10
                        If lngInsCnt = 0 Or intFS10 + 1 = FS10ArrayList.Count Then
                            With My.Forms.MellaVex
                                .ToolStripStatusLabelCnt.Text = intFS10 + 1 & "件処理中です…"
                                .ToolStripPrgBar.Value = intFS10 + 1
                                Application.DoEvents()
                            End With
                        End If
                    Next intFS10
                    With My.Forms.MellaVex
                        .ToolStripPrgBar.Visible = False
                        .ToolStripStatusLabelCnt.Text = Nothing
                    End With
                End If
            Else
                errProc("frmDbOpt-kaiZanUpdFS10", "残高ファイル削除に失敗しました")
            End If
            kaiZanUpdFS10 = True
        Catch
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function


    ''' <summary>
    ''' Builds the query for rows with FS50060 = 99 and FS50010 up to the given value, oldest date
    ''' first; callers take the last element as the latest. The comparison is on strings, so "2"
    ''' covers '1' and '2', and "3" also takes in '3'.
    ''' </summary>
    Private Function fetchSQL(ByVal 伝票区分 As String) As String
        Dim uriKaiSQL As String = Nothing
        Try
            uriKaiSQL = "select * from FS50 where FS50010 <= '" & 伝票区分 & "'"
            uriKaiSQL &= " and FS50060 = " & CStr(99)
            uriKaiSQL &= " order by FS50040"
            fetchSQL = uriKaiSQL
        Catch ex As System.Exception
            Throw
        End Try

    End Function


End Class
