' Steps to another stored slip, saves and deletes slips, checks input, and loads a trading
' partner's details into the slip header. Each path works on the slip kind chosen by DenTab: index
' 0 to 3 picks the FS50010 code "1" to "4", the form-clear routine and the focus target. Saving
' and deleting keep frmDenSearch's lists in step when that form is visible. A new saved slip adds
' a summary line there, and a delete removes the selected line. Inner failures go to errProc and
' the Boolean functions still return True; only exceptions leave them, rethrown unchanged.
Imports AxFbrFreeControl

Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

#Region "データ更新前用入力データ設定メソッド群"
    ''' <summary>
    ''' Finds a stored slip of the current kind after the one in txtDenNo and shows it in place of
    ''' the current form contents. It does nothing when txtDenNo is empty. Errors are shown through
    ''' errProc rather than returned as False.
    ''' </summary>
    Private Function nextAllData() As Boolean
        Dim strSQL As String = Nothing
        Dim dt As New fromToDate
        Dim nst As Long = 0
        ' Indexed by DenTab.SelectedIndex, so tab 0 queries FS50010 = '1' and tab 3 queries '4'.
        Dim syo() As String = {"1", "2", "3", "4"}
        Dim clrRet As Boolean

        Try

            If txtDenNo.Text <> Nothing Then

                ' searchDate fills dt with the start and end of the range that bounds the search
                ' around the current slip date.
                If Not searchDate(denDate(), dt) Then ''日付範囲取得処理
                    errProc("frmInpDen-nextAllData", "検索範囲取得に失敗しました。")
                Else
                    ' Candidates must be the same kind, fall inside the range, be dated on or
                    ' after the current slip, and have a number greater than the current one. Rows
                    ' with FS50060 of 99 or FS50260 of '*' are left out.
                    strSQL = "select FS50050 as DenNo from FS50 where FS50010 ='" & syo(DenTab.SelectedIndex) & "'"
                    strSQL = strSQL & " and FS50040 between '" & dt.startDay & "'"
                    strSQL = strSQL & " and '" & dt.endDay & "'"
                    strSQL = strSQL & " and FS50040 >=  '" & denDate() & "'"  '追加１１．９
                    strSQL = strSQL & " and FS50050 > " & CLng(txtDenNo.Text)
                    strSQL = strSQL & " and FS50060 <> " & 99
                    strSQL = strSQL & " and FS50260 <> '*'"
                    ' chkQuery adds the partner-code filter only when partner selection is on;
                    ' otherwise it adds nothing.
                    strSQL = strSQL & chkQuery()
                    ' Newest date and highest number come first; which returned row denNoGet uses
                    ' is up to denNoGet.
                    strSQL = strSQL & " order by FS50040 DESC,FS50050 DESC,FS50060 ASC"
                End If

                nst = denNoGet(strSQL) '伝票番号取得処理
                ' -1 means no candidate. The form is left as it was, and the partner code is
                ' selected for retyping.
                If nst = -1 Then
                    MsgBox("この方向にはデータがありません。", MsgBoxStyle.Information, "伝票検索")
                    With Me.txtTrCode
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Focus()
                    End With
                Else
                    ' The current tab's form is cleared with False before the found slip is drawn
                    ' into it.
                    If DenTab.SelectedIndex = 0 Then
                        clrRet = urifrmClear(False) ''データ非表示
                    ElseIf DenTab.SelectedIndex = 1 Then
                        clrRet = nyufrmClear(False) ''データ非表示
                    ElseIf DenTab.SelectedIndex = 2 Then
                        clrRet = shifrmClear(False) ''データ非表示
                    Else
                        clrRet = harfrmClear(False) ''データ非表示
                    End If
                    If clrRet = False Then
                        errProc("frmInpDen-nextAllData", "伝票フォームのクリアに失敗しました。")
                    Else
                        ' Loads every row of the found slip number except FS50060 = 99, ordered so
                        ' DispMain receives them in FS50060 sequence.
                        strSQL = "select * from FS50 where FS50010 ='" & syo(DenTab.SelectedIndex) & "'"
                        strSQL = strSQL & " and FS50050 = " & nst
                        strSQL = strSQL & " and FS50060 <> " & 99
                        strSQL = strSQL & " order by FS50050,FS50060"

                        If Not DispMain(strSQL, DenTab.SelectedIndex) Then ''データ表示
                            errProc("frmInpDen-nextAllData", "データ表示に失敗しました。")
                        End If
                    End If
                End If
            End If

            nextAllData = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds the optional partner filter used by nextAllData. When chkTrSel is on and the trimmed
    ''' code is non-blank, it returns an "and FS50070 = '...'" clause. Single quotes in the code are
    ''' doubled so they stay inside the SQL literal. Otherwise it returns Nothing, which adds
    ''' nothing when concatenated.
    ''' </summary>
    Private Function chkQuery() As String
        Dim chkStr As String = Nothing
        Try
            If chkTrSel.Checked Then
                If Trim(txtTrCode.Text) <> Nothing Then
                    chkStr = "and FS50070 = '" & Replace(Trim(txtTrCode.Text), "'", "''") & "'"
                End If
            End If
            chkQuery = chkStr
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "データ保存処理メソッド群"
    ''' <summary>
    ''' Validates and writes the current slip, then prints for sales and updates the search list. It
    ''' then clears or redisplays the form and moves focus for the next entry. The tidy-up differs
    ''' for a new slip (denSearchFlag False) and an opened one (denSearchFlag True). A failed
    ''' validation shows the message and writes nothing.
    ''' </summary>
    Private Function dataSave() As Boolean
        Dim stat As String = Nothing  'ステータス戻り値
        Dim nst As Long = 0     '伝票番号用
        ' bakAdr comes from the application's ini file beside the executable. It later decides
        ' whether focus returns to the first product code or to the partner code.
        Dim bakAdr As String = IniFileRead("ARTeMiS", "BACKADR", "", filePathName(GetAppPath(), "artemis_sys.ini"))
        Dim bSort As String = Nothing
        Dim fHedArr As New hedType
        Dim fAddArr As New ArrayList
        Dim fMeiArr As New ArrayList
        Dim FS41Ar As New ArrayList
        Dim curno As Integer = 0
        Dim clrRet As Boolean

        Dim denArray As String = Nothing
        Dim denNo As Long = 0
        Dim uKin As Long = 0
        Dim denType As String = Nothing
        Dim trName As String = Nothing
        Dim syo() As String = {"1", "2", "3", "4"}
        Dim bb As String = Nothing

        Dim fisrtFcs As TextBox

        Try
            '伝票入力チェック
            stat = inpStat()
            ' inpStat returns Nothing when every check passes; any text is the first failure
            ' message.
            If stat = Nothing Then
                '伝票の変換
                If insSQL(denDate(), denSearchFlag, bb, nst, DenTab.SelectedIndex, fHedArr, fAddArr, FS41Ar, fMeiArr) = False Then
                    errProc("frmInpDen-dataSave", "伝票の保存に失敗しました。")
                Else

                    ' The cursor is reset before printing and dialogs, whether or not insSQL
                    ' changed it.
                    Cursor.Current = System.Windows.Forms.Cursors.Default

                    ''納品書印刷処理
                    If DenTab.SelectedIndex = 0 Then
                        If prtMain() = False Then
                            errProc("frmInpDen-dataSave", "納品書印刷に失敗しました")
                        End If
                    End If

                    ' The summary fields below are gathered only while frmDenSearch is visible.
                    ' The list-line code later checks the same condition, so denArray is never
                    ' used unset.
                    If Not frmDenSearch.Visible Then

                    Else
                        denArray = cmbNen.Text & sMark & cmbMonth.Text & sMark & cmbDay.Text
                        denNo = CLng(txtDenNo.Text)
                        If DenTab.SelectedIndex = 0 Then
                            If opUri.Checked Then
                                denType = "売上"
                            ElseIf opHen.Checked Then
                                denType = "返品"
                            Else
                                denType = "値引"
                            End If
                        ElseIf DenTab.SelectedIndex = 1 Then

                            ' For receipts, the type name comes from the first of the eight amount
                            ' boxes that is numeric and nonzero. With nyuKin1 empty, nyuKin2 "0"
                            ' and nyuKin3 "5000", the loop stops at 3 and hName(3) is used. If no
                            ' box qualifies, the loop ends with curno = 9.
                            For curno = 1 To 8
                                If IsNumeric(nyuPage.Controls("nyuKin" & curno).Text) AndAlso _
                                    nyuPage.Controls("nyuKin" & curno).Text <> 0 Then
                                    Exit For
                                End If
                            Next

                            denType = hName(curno)

                        ElseIf DenTab.SelectedIndex = 2 Then
                            If opUri.Checked Then
                                denType = "仕入"
                            ElseIf opHen.Checked Then
                                denType = "返品"
                            Else
                                denType = "値引"
                            End If
                        Else
                            For curno = 1 To 8
                                If IsNumeric(harPage.Controls("harKin" & curno).Text) AndAlso _
                                    harPage.Controls("harKin" & curno).Text <> 0 Then
                                    Exit For
                                End If
                            Next

                            denType = hName(curno)
                        End If
                        trName = txtTrName.Text
                        If DenTab.SelectedIndex = 0 Then
                            uKin = CLng(uriGkei.Text)
                        ElseIf DenTab.SelectedIndex = 1 Then
                            ' Receipt and payment totals are the sum of all eight amount boxes.
                            ' Each box goes through CLng, so every box must hold a convertible
                            ' number.
                            For curno = 1 To 8
                                uKin = uKin + CLng(nyuPage.Controls("nyuKin" & curno).Text)
                            Next
                        ElseIf DenTab.SelectedIndex = 2 Then
                            uKin = CLng(shiGkei.Text)
                        Else
                            For curno = 1 To 8
                                uKin = uKin + CLng(harPage.Controls("harKin" & curno).Text)
                            Next
                        End If
                    End If
                    If denSearchFlag = False Then
                        ''入力データのクリア
                        If DenTab.SelectedIndex = 0 Then
                            ' Sales and purchases keep or drop the header according to chkAllClr,
                            ' while receipts and payments are always cleared with True.
                            clrRet = urifrmClear(chkAllClr.Checked) ''データ非表示
                        ElseIf DenTab.SelectedIndex = 1 Then
                            clrRet = nyufrmClear(True) ''データ非表示
                        ElseIf DenTab.SelectedIndex = 2 Then
                            clrRet = shifrmClear(chkAllClr.Checked) ''データ非表示
                        Else
                            clrRet = harfrmClear(True) ''データ非表示
                        End If

                        If clrRet Then
                            If clrSaveData() Then
                                If denSearchFlag = False And frmDenSearch.Visible Then
                                    If reKi() Then
                                        ' The date part is padded to 10 characters when reKi() is
                                        ' true and to 9 otherwise, keeping the later columns
                                        ' aligned.
                                        bSort = denArray.PadRight(10) & " "
                                    Else
                                        bSort = denArray.PadRight(9) & " "
                                    End If
                                    ' Builds a fixed-width line. For slip 123, type 売上 and amount
                                    ' 1234567 the parts are "000123", "売上" and " 1,234,567" (width
                                    ' 10), followed by the partner name.
                                    bSort = bSort & String.Format("{0:D6}", denNo) & " "
                                    bSort = bSort & Strings.Left(denType, 3) & " "
                                    bSort = bSort & String.Format("{0,10:##,###,##0}", uKin) & " "
                                    bSort = bSort & trName
                                    ' The line goes to whichever of the two search lists is on the
                                    ' selected page.
                                    If frmDenSearch.selPage.SelectedIndex = 0 Then
                                        frmDenSearch.dlist.Items.Add(bSort)
                                    Else
                                        frmDenSearch.tklist.Items.Add(bSort)
                                    End If

                                End If
                            Else
                                errProc("frmInpDen-dataSave", "変数の初期化に失敗しました。")
                            End If
                        Else
                            errProc("frmInpDen-dataSave", "フォームの初期化に失敗しました。")
                        End If
                    Else
                        ' For an opened slip, the form is rebuilt from the header, partner and
                        ' detail arrays used by insSQL, but only when bb is Nothing.
                        If bb = Nothing Then
                            ''入力データのクリア
                            If DenTab.SelectedIndex = 0 Then
                                clrRet = urifrmClear(False)     ''データ非表示
                            ElseIf DenTab.SelectedIndex = 1 Then
                                clrRet = nyufrmClear(False) ''データ非表示
                            ElseIf DenTab.SelectedIndex = 2 Then
                                clrRet = shifrmClear(False) ''データ非表示
                            Else
                                clrRet = harfrmClear(False) ''データ非表示
                            End If
                            If clrRet = False Then
                                errProc("frmInpDen-dataSave", "伝票フォームのクリアに失敗しました。")
                            '保存後データを再表示
                            ElseIf afterDataSaveDisp(fHedArr, FS41Ar, fMeiArr, DenTab.SelectedIndex) = False Then
                                errProc("frmInpDen-dataSave", "データ再表示に失敗しました。")
                            End If

                        End If
                    End If
                    ''伝票番号の設定
                    If denSearchFlag = False Then
                        ' Only a new slip gets its number shown, zero-padded to nine digits, so
                        ' nst 42 appears as "000000042".
                        txtDenNo.Text = Format(nst, "000000000")
                    End If
                    '' フォーカスの設定
                    fisrtFcs = New TextBox
                    ' With chkAllClr on, focus returns to the partner code. Otherwise each tab
                    ' picks its own first field, and all its text is selected so typing replaces
                    ' it.
                    If chkAllClr.Checked Then
                        txtTrCode.Focus()
                    Else
                        Select Case DenTab.SelectedIndex '/////////////////////品名入力フォーカス設定///////////////////////////////
                            Case 0
                                ' Sales and purchases start at the first product code when BACKADR
                                ' is "商品コード" or Nothing, otherwise at the partner code. opUri is
                                ' reset to its default option.
                                If bakAdr = "商品コード" Or bakAdr Is Nothing Then
                                    fisrtFcs = uriPage.Controls("uriSyCode1")
                                Else
                                    fisrtFcs = txtTrCode
                                End If
                                opUri.Checked = True
                            Case 1
                                fisrtFcs = txtTrCode
                            Case 2
                                If bakAdr = "商品コード" Or bakAdr Is Nothing Then
                                    fisrtFcs = shiPage.Controls("shiSyCode1")
                                Else
                                    fisrtFcs = txtTrCode
                                End If
                                opUri.Checked = True
                            Case 3
                                fisrtFcs = txtTrCode
                        End Select
                        With fisrtFcs
                            .SelectionStart = 0
                            .SelectionLength = Len(.Text)
                            .Select()
                        End With
                    End If
                End If
            Else
                MsgBox(stat, MsgBoxStyle.Exclamation, "ARTeMiS")
            End If

            dataSave = True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "データ削除メソッド群"
    ''' <summary>
    ''' Deletes the slip of the current kind whose number is in txtDenNo, after an existence check,
    ''' a closing-date warning for sales and receipts, and a confirmation. On success it shows the
    ''' next number through clrProc and drops the matching line from the search list.
    ''' </summary>
    Private Function dataDel() As Boolean

        Dim strSQL As String = Nothing
        Dim RetVal As String
        Dim RetValS As String
        Dim lngDenNo As Long
        Dim listNo As Long
        Dim denName() As String = {"売上", "入金", "仕入", "支払"}
        Dim syo() As String = {"1", "2", "3", "4"}

        Try
            strSQL = "select * from FS50 where FS50010 = '" & syo(DenTab.SelectedIndex) & "'"
            strSQL = strSQL & " and FS50050 = " & CLng(txtDenNo.Text)
            ' existCheck decides whether any FS50 row has this kind and number; with none, nothing
            ' is deleted.
            If Not existCheck(strSQL) Then
                MsgBox("削除対象伝票が存在しません。", MsgBoxStyle.Exclamation, "ARTeMiS")
            Else
                '売上・入金伝票は締後チェック
                If DenTab.SelectedIndex <= 1 Then
                    RetVal = syuDateCheck(shimeInt(txtTrShime.Text), _
                                        cnvSeireki(denDate()))
                    If RetVal <> Nothing Then
                        RetValS = Nothing
                        RetValS = MsgBox(RetVal, MsgBoxStyle.YesNoCancel + _
                                                 MsgBoxStyle.Exclamation, "ARTeMiS")
                        If RetValS <> vbYes Then
                            dataDel = True
                            Exit Function
                        End If
                    End If
                End If
                RetVal = MsgBox(denName(DenTab.SelectedIndex) & "伝票を削除します、よろしいですか？", _
                            MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, _
                            "ARTeMiS")
                If RetVal = vbYes Then

                    ' The selected list position is captured before the delete so that exactly
                    ' that line can be removed afterwards.
                    If frmDenSearch.selPage.SelectedIndex = 0 Then
                        listNo = frmDenSearch.dlist.SelectedIndex
                    Else
                        listNo = frmDenSearch.tklist.SelectedIndex
                    End If
                    strSQL = Nothing
                    ' The delete and a select of this slip kind's FD00 column go in one batch
                    ' (sales FD00020, receipts 30, purchases 40, payments 50). The column holds
                    ' the last number used, so the next one (lngDenNo + 1) is shown by clrProc.
                    strSQL = "delete from FS50 where FS50010 = '" & syo(DenTab.SelectedIndex) & "'"
                    strSQL = strSQL & " and FS50050 =" & CLng(txtDenNo.Text) & ";"
                    If DenTab.SelectedIndex = 0 Then
                        strSQL = strSQL & "select FD00020 as DenNo from FD00 where FD00010 = '1';"
                    ElseIf DenTab.SelectedIndex = 1 Then
                        strSQL = strSQL & "select FD00030 as DenNo from FD00 where FD00010 = '1';"
                    ElseIf DenTab.SelectedIndex = 2 Then
                        strSQL = strSQL & "select FD00040 as DenNo from FD00 where FD00010 = '1';"
                    Else
                        strSQL = strSQL & "select FD00050 as DenNo from FD00 where FD00010 = '1';"
                    End If
                    If 伝票削除SQL(strSQL, lngDenNo) = False Then
                        errProc("frmInpDen-btnDel_Click", "伝票削除に失敗しました。")
                    Else
                        ' The list line is removed only when clrProc succeeds and the search form
                        ' is visible. A SelectedIndex of -1 (no selection) is skipped.
                        If clrProc(lngDenNo + 1, True) Then
                            ''検索一覧表から該当項目を削除（経理時）
                            If Not frmDenSearch.Visible Then
                            ElseIf listNo >= 0 Then
                                If frmDenSearch.selPage.SelectedIndex = 0 Then
                                    frmDenSearch.dlist.Items.RemoveAt(listNo)
                                Else
                                    frmDenSearch.tklist.Items.RemoveAt(listNo)
                                End If
                            End If
                        Else
                            errProc("frmInpDen-btnDel_Click", "後処理に失敗しました。")
                        End If
                    End If
                    ' Whatever the outcome of the delete, the option buttons return to their
                    ' default and focus goes to the partner code.
                    opUri.Checked = True
                    txtTrCode.Focus()
                End If
            End If

            dataDel = True
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "その他メソッド群"
    ''' <summary>
    ''' Checks run in order: slip date, then partner code, then detail lines, then bikohCheck. The
    ''' first failure's message is returned. bikohCheck's own result, possibly Nothing, is passed
    ''' through when the earlier checks pass.
    ''' </summary>
    Private Function inpStat() As String
        Dim statStr As String = Nothing

        Try
            If IsDate(denDate()) = False Then '日付形式チェック
                statStr = "伝票日付が不正です。"
            ElseIf Trim(txtTrCode.Text) = Nothing Then
                statStr = "取引先コードが入力されていません。"
            ElseIf meiNumCheck() = False Then ''明細チェック
                statStr = "取引明細テキストに未入力項目があります。"
            Else
                statStr = bikohCheck() 'テキスト以外の入力状況
            End If
            inpStat = statStr

        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Copies a partner's details from tInfo into the header and sets up tab-specific fields. Focus
    ''' then moves to the first detail field of the current tab.
    ''' </summary>
    Private Function tkDataSet(ByRef tInfo As trInfo, ByRef FS41Array As ArrayList) As Boolean
        Dim adr As String = Nothing

        Try
            txtTrCode.Text = tInfo.tkCode
            txtTrName.Text = tInfo.tkName

            ' The person-in-charge combo is filled only for sales and receipts.
            If DenTab.SelectedIndex <= 1 Then
                If tanSet(cmbTanto, FS41Array, tInfo.tanCode) = False Then
                    errProc("frmInpDen-tkDataSet_KeyDown", "担当者設定に失敗しました")
                End If
            End If

            ' The two address parts are joined before being passed to tkAdrEdit.
            adr = tInfo.tkAdr1 & tInfo.tkAdr2
            tkAdrEdit(adr) '住所は連結して保存するほうがよろしいかと
            txtTrShime.Text = tInfo.tkShime
            txtTrYaku.Text = tInfo.tkYaku
            txtTrZei.Text = tInfo.tkZei

            If DenTab.SelectedIndex = 0 Then
                txt売上税端数.Text = tInfo.tkZh
                ' The rate label multiplies syouhiZei's result by 100. If it returns 0.1, the
                ' label reads "(税率;10.00%) " followed by the partner's rounding text.
                txt売上税率.Text = "(税率;" + Format(syouhiZei(denDate, False) * 100, "###0.00") + "%) " + 取引先税端数処理(tInfo.tkZh)
                txt売上金額端数.Text = tInfo.tkKh

                ' Per-customer prices are shown before focus moves to the first product code. If
                ' that fails, errProc reports it and focus stays where it was.
                If reDispFT47(tInfo.tkCode) Then '得意先コードによる単価表示
                    uriPage.Controls("uriSyCode1").Focus()
                Else
                    errProc("frmInpDen-tkDataSet", "得意先別単価表示に失敗しました")
                End If

            ElseIf DenTab.SelectedIndex = 1 Then


                nyuPage.Controls("nyuBikoh1").Focus()

            ElseIf DenTab.SelectedIndex = 2 Then
                txt仕入税端数.Text = tInfo.tkZh
                txt仕入税率.Text = "(税率;" + Format(syouhiZei(denDate, False) * 100, "###0.00") + "%) " + 取引先税端数処理(tInfo.tkZh)
                txt仕入金額端数.Text = tInfo.tkKh

                ' Same as the sales branch, using the supplier price table through reDispFS47.
                If reDispFS47(tInfo.tkCode) Then '仕入先コードによる単価表示
                    shiPage.Controls("shiSyCode1").Focus()
                Else
                    errProc("frmInpDen-tkDataSet", "仕入先別単価表示に失敗しました")
                End If

            Else
                harPage.Controls("harBikoh1").Focus()
            End If
            ' True is returned even when tanSet or the price display reported an error.
            tkDataSet = True
        Catch ex As Exception
            Throw
        End Try
    End Function


#End Region


End Class
