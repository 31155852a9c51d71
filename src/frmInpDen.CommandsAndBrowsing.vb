' Handles the voucher entry form's button, toolbar, checkbox and tab events for four voucher
' kinds: sales, receipts, purchases and payments. Each kind is selected by DenTab.SelectedIndex
' 0–3, which also indexes the codes "1"–"4" stored in FS50010. Save handlers validate with
' inpStat, optionally confirm according to the Confirm setting in artemis_sys.ini, and then call
' dataSave. Browse helpers query FS50 for a neighbouring voucher number, clear the current tab
' with its own frmClear routine and reload it through DispMain. Tab clicks reset the shared fields
' chkTr, selTr and intExistIndex and set which controls are usable. Event handlers catch every
' exception and report it through errProc, while the helper functions rethrow to them.
Option Strict Off
Option Explicit On
Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the current voucher after validation; the confirmation prompt appears only when the
    ''' Confirm setting reads "On", otherwise dataSave runs straight away.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try

            Dim strStat As String                       'エラーステートメント
            Dim strFuncName(), strDenName(), strYesNo As String
            Dim stSQL As String
            Dim strOverWrite As String
            strYesNo = Nothing
            ' Both arrays are indexed by DenTab.SelectedIndex, so their order must follow the tab
            ' order: index 2 gives the title "仕入" plus "伝票" and the FS50010 code "3".
            strFuncName = New String() {"売上", "入金", "仕入", "支払"}
            strDenName = New String() {"1", "2", "3", "4"}
            stSQL = Nothing
            strOverWrite = Nothing

            ' inpStat returns Nothing when the input is valid and an error message otherwise; VB
            ' treats Nothing and an empty string as equal in the comparison below, so a blank
            ' message also counts as valid.
            strStat = inpStat()

            If strStat = Nothing Then
                ' Reads key Confirm from section ARTeMiS of artemis_sys.ini in the application
                ' folder; any value other than "On", including the supplied default when the key
                ' is absent, skips the confirmation.
                strOverWrite = COMMONMDL.IniFileRead("ARTeMiS", "Confirm", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))
                If strOverWrite = "On" Then
                    stSQL = "select * from FS50 where FS50010 = '" & strDenName(DenTab.SelectedIndex) & "'"
                    ' CLng turns the voucher number text into a numeric literal, e.g. tab 0 with
                    ' "00123" yields "select * from FS50 where FS50010 = '1' and FS50050 = 123";
                    ' text that is not numeric throws and lands in the Catch below.
                    stSQL = stSQL & " and FS50050 = " & CLng(txtDenNo.Text)
                    ' The existence check only chooses the wording of the prompt (overwrite versus
                    ' new write); dataSave is called the same way in both cases.
                    If FETCHCLS.existCheck(stSQL) Then      'ここで既存レコードの有無
                        strOverWrite = "伝票上書き"
                    Else
                        strOverWrite = "伝票書込み"
                    End If
                    ' Option Strict Off lets the MsgBoxResult be stored in a String and compared
                    ' with vbYes; any answer but Yes leaves the voucher unsaved without a further
                    ' message.
                    strYesNo = MsgBox(strOverWrite & "を実行します、よろしいですか", MsgBoxStyle.YesNo + MsgBoxStyle.Question, strFuncName(DenTab.SelectedIndex) & "伝票")
                    If strYesNo = vbYes Then
                        If dataSave() = True Then
                        Else
                            errProc("frmInpDen_btnSave_Click", "伝票書込みに失敗しました")
                        End If
                    End If
                Else
                    If dataSave() = True Then
                    Else
                        errProc("frmInpDen_btnSave_Click", "伝票書込みに失敗しました")
                    End If
                End If
            Else
                ' Validation failed: the inpStat message is shown with the voucher kind as the
                ' title and nothing is saved.
                MsgBox(strStat, MsgBoxStyle.Exclamation, strFuncName(DenTab.SelectedIndex) & "伝票")
            End If

        Catch ex As Exception
            ' Any exception raised above, such as CLng rejecting the voucher number, is reported
            ' here with its full text.
            errProc("frmInpDen-btnSave_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the displayed voucher through dataDel; a False result and an exception are reported
    ''' separately, under the same tag.
    ''' </summary>
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click

        Try
            If dataDel() = True Then
            Else
                errProc("frmInpDen-btnDel_Click", "伝票削除に失敗しました")
            End If

        Catch ex As Exception
            errProc("frmInpDen-btnDel_Click", ex.ToString)
        End Try
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Dim strDenName As String()
        Dim strYesNo As String
        Dim strAll As String
        ' Indexed by DenTab.SelectedIndex in the same tab order as the arrays in the save
        ' handlers.
        strDenName = New String() {"売上伝票", "入金伝票", "仕入伝票", "支払伝票"}
        strYesNo = Nothing
        strAll = Nothing
        Try
            ' strAll stays Nothing unless the clear-all box is checked, and concatenating Nothing
            ' adds no text, so the prompt reads e.g. "売上伝票をクリアします" or "売上伝票を全てクリアします".
            If chkAllClr.Checked = True Then
                strAll = "全て"
            End If
            strYesNo = MsgBox(strDenName(DenTab.SelectedIndex) & "を" & strAll & "クリアします、よろしいですか", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "ARTeMiS")
            If strYesNo = vbYes Then
                ' clrProc receives 0 and the clear-all flag; after a successful clear on tab 0 or
                ' 2, the two tabs where denTab_Click enables kubGp and labels opUri, that option
                ' is checked again.
                If clrProc(0, chkAllClr.Checked) = True Then
                    If DenTab.SelectedIndex = 0 Or DenTab.SelectedIndex = 2 Then
                        opUri.Checked = True
                    End If
                Else
                    errProc("frmInpDen-btnClear_Click", "後処理に失敗しました。")
                End If
            End If
        Catch ex As Exception
            errProc("frmInpDen-btnClear_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the nearest earlier voucher through backData; exceptions rethrown by backData are
    ''' reported here.
    ''' </summary>
    Private Sub toolBtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If backData() = True Then
            Else
                errProc("frmInpDen-btnBack_Click", "前伝票表示に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmInpDen-toolBtnBack_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Jumps to the earliest voucher in the search range through backAllData, reporting a False
    ''' result or an exception through errProc.
    ''' </summary>
    Private Sub toolBtnBackAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If backAllData() = True Then
            Else
                errProc("frmInpDen-toolBtnBackAll_Click", "先頭伝票表示に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmInpDen-toolBtnBackAll_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the nearest later voucher through nextData, reporting a False result or an exception
    ''' through errProc.
    ''' </summary>
    Private Sub toolBtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If nextData() = True Then
            Else
                errProc("frmInpDen-toolBtnNext_Click", "次伝票表示に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmInpDen-toolBtnNext_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the last voucher through nextAllData, reporting a False result or an exception through
    ''' errProc.
    ''' </summary>
    Private Sub toolBtnNextAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If nextAllData() = True Then
            Else
                errProc("frmInpDen-toolBtnNextAll_Click", "最終伝票表示に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmInpDen-toolBtnNextAll_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar counterpart of btnSave_Click with the same validation, confirmation and save
    ''' sequence; only the prompt icon (Information instead of Question) and the errProc tags
    ''' differ, so a change to one needs the same change in the other.
    ''' </summary>
    Private Sub toolBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim strStat As String                       'エラーステートメント
            Dim strFuncName(), strDenName(), strYesNo As String
            Dim stSQL As String
            Dim strOverWrite As String
            strYesNo = Nothing
            strFuncName = New String() {"売上", "入金", "仕入", "支払"}
            strDenName = New String() {"1", "2", "3", "4"}
            stSQL = Nothing
            strOverWrite = Nothing

            strStat = inpStat()

            If strStat = Nothing Then
                strOverWrite = COMMONMDL.IniFileRead("ARTeMiS", "Confirm", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))
                If strOverWrite = "On" Then
                    stSQL = "select * from FS50 where FS50010 = '" & strDenName(DenTab.SelectedIndex) & "'"
                    ' Same query as the save button builds, e.g. tab 3 with "45" gives "select *
                    ' from FS50 where FS50010 = '4' and FS50050 = 45".
                    stSQL = stSQL & " and FS50050 = " & CLng(txtDenNo.Text)
                    If FETCHCLS.existCheck(stSQL) Then      'ここで既存レコードの有無
                        strOverWrite = "伝票上書き"
                    Else
                        strOverWrite = "伝票書込み"
                    End If
                    strYesNo = MsgBox(strOverWrite & "を実行します、よろしいですか", MsgBoxStyle.YesNo + MsgBoxStyle.Information, strFuncName(DenTab.SelectedIndex) & "伝票")
                    If strYesNo = vbYes Then
                        If dataSave() = True Then
                        Else
                            errProc("frmInpDen_toolBtnSave_Click", "伝票書込みに失敗しました")
                        End If
                    End If
                Else
                    If dataSave() = True Then
                    Else
                        errProc("frmInpDen_toolBtnSave_Click", "伝票書込みに失敗しました")
                    End If
                End If
            Else
                MsgBox(strStat, MsgBoxStyle.Exclamation, strFuncName(DenTab.SelectedIndex) & "伝票")
            End If

        Catch ex As Exception
            errProc("frmInpDen-toolBtnSave_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar counterpart of btnDel_Click, deleting through dataDel with its own errProc tags.
    ''' </summary>
    Private Sub toolBtnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If dataDel() = True Then
            Else
                errProc("frmInpDen-toolBtnDel_Click", "伝票削除に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmInpDen-toolBtnDel_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' TopLevel is set False and MdiParent hosts the form in the main window's MDI area (Mono
    ''' refuses a child form that was first added to MellaVex.Controls). Location is in the
    ''' parent's client coordinates.
    ''' </summary>
    Private Sub toolBtnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            With frmDenSearch
                .TopLevel = False
                .Location = New Point(500, 120)
                .MdiParent = MellaVex
                .Show()
                ' BringToFront raises the search form above the other MDI children even when it
                ' was already visible and Show changed nothing.
                .BringToFront()
            End With
        Catch ex As Exception
            errProc("frmInpDen-toolBtnSearch_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolBtnCalend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' ShowDialog blocks this handler until the calendar form is closed.
            frmCalend.ShowDialog()
        Catch ex As Exception
            errProc("frmInpDen-toolBtnCalend_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the entry form, asking first only when meiAllCheck and TranExist both return False;
    ''' in the other cases the search form and then this form are disposed without a prompt.
    ''' </summary>
    Private Sub toolBtnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strYesNo As String

        strYesNo = Nothing
        Try
            If meiAllCheck() = False Then
                If TranExist() = False Then
                    ' Answering No leaves both forms open and the entered data untouched.
                    strYesNo = MsgBox("入力途中の伝票があります、このまま終了して宜しいですか", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "ARTeMiS")
                    If strYesNo = vbYes Then
                        検索フォームDispose()
                        ' In each branch that closes, the search form is disposed before this
                        ' form.
                        Dispose()
                    End If
                Else
                    検索フォームDispose()
                    Dispose()
                End If
            Else
                検索フォームDispose()
                Dispose()
            End If
        Catch ex As Exception
            errProc("frmInpDen-toolBtnEnd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The print sub-options depend on the print box: checking it enables them, and unchecking also
    ''' clears them so no disabled sub-option stays selected.
    ''' </summary>
    Private Sub chkPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrint.Click
        Try
            If chkPrint.Checked = True Then
                chkJyuryo.Enabled = True
                chkPreview.Enabled = True
            Else
                With chkJyuryo
                    .Checked = False
                    .Enabled = False
                End With
                With chkPreview
                    .Checked = False
                    .Enabled = False
                End With
            End If
        Catch ex As Exception
            errProc("frmInpDen-chkPrint_Click", ex.ToString)
        End Try
    End Sub

    Private Sub DenTab_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles DenTab.Selecting
        Try
            ' Cancels a tab switch while frmDenSearch, frmTkSelect or frmSySelect is visible, so
            ' the voucher kind cannot change under an open lookup form; Or evaluates all three
            ' Visible properties.
            If frmDenSearch.Visible = True Or frmTkSelect.Visible = True Or frmSySelect.Visible = True Then
                e.Cancel = True
            End If
        Catch ex As Exception
            errProc("frmInpDen-DenTab_Selecting", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the form for the newly selected tab: clears the header and saved data, resets chkTr
    ''' and selTr, shows the voucher number, then runs the tab's own clear routine and adjusts the
    ''' controls; unlike DenTab_Selecting it tests only frmDenSearch and frmSySelect.
    ''' </summary>
    Private Sub denTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DenTab.Click
        Try
            Dim blnReturn As Boolean
            If frmDenSearch.Visible = False And frmSySelect.Visible = False Then
                headerClr()

                ' Each step runs only if the previous one succeeded, and a failure of clrSaveData,
                ' denNoDisp or the tab clear routine is reported with its own message.
                If clrSaveData() Then                                           'メモリクリア
                    chkTr = False
                    selTr = 0
                    If denNoDisp() Then
                        ' intExistIndex is 0 for sales and receipts and 1 for purchases and
                        ' payments; cmbTanto is usable only on the sales tab, kubGp and chkAllClr
                        ' on sales and purchases, and gpPrint only on sales. If SelectedIndex is
                        ' outside 0–3, no case runs, blnReturn keeps False and the clear-failure
                        ' message appears.
                        Select Case DenTab.SelectedIndex                            'どこをクリックされたか 疑似クリック処理
                            Case 0
                                blnReturn = urifrmClear(False)
                                With Me
                                    .Text = "【売上伝票】"
                                    .kubGp.Enabled = True
                                    With .cmbTanto
                                        .Enabled = True '担当入力可能に
                                        .TabStop = True 'フォーカス取得可能に
                                    End With
                                    With .opUri
                                        .Text = "売上"
                                        .Checked = True '販売にチェック
                                    End With
                                    gpPrint.Enabled = True
                                End With
                                chkAllClr.Enabled = True
                                intExistIndex = 0  '売上伝票
                            Case 1
                                blnReturn = nyufrmClear(False)
                                With Me
                                    .Text = "【入金伝票】"
                                    .kubGp.Enabled = False
                                    With .cmbTanto
                                        .Enabled = False '担当入力不可に
                                        .TabStop = False 'フォーカス取得不可に
                                    End With
                                End With
                                gpPrint.Enabled = False
                                chkAllClr.Enabled = False
                                intExistIndex = 0  '入金伝票
                            Case 2
                                blnReturn = shifrmClear(False)
                                With Me
                                    .Text = "【仕入伝票】"
                                    .kubGp.Enabled = True
                                    With .cmbTanto
                                        .Enabled = False '担当入力不可に
                                        .TabStop = False 'フォーカス取得不可に
                                    End With
                                    With .opUri
                                        .Text = "仕入"
                                        .Checked = True
                                    End With
                                End With
                                gpPrint.Enabled = False
                                chkAllClr.Enabled = True
                                intExistIndex = 1  '仕入伝票
                            Case 3
                                blnReturn = harfrmClear(False)
                                With Me
                                    .Text = "【支払伝票】"
                                    .kubGp.Enabled = False
                                    With .cmbTanto
                                        .Enabled = False '担当入力不可に
                                        .TabStop = False 'フォーカス取得不可に
                                    End With
                                End With
                                gpPrint.Enabled = False
                                chkAllClr.Enabled = False
                                intExistIndex = 1  '支払伝票
                        End Select
                        If blnReturn = True Then    '共通フォームクリア処理
                            ' With no customer code yet, focus goes to txtTrCode; otherwise it
                            ' goes to the first detail row, found by control name, e.g.
                            ' "uriSyCode" & 1 gives "uriSyCode1" on the sales page.
                            If txtTrCode.Text = Nothing Then
                                txtTrCode.Select()                                  '伝票部-取引先コード
                            Else
                                If DenTab.SelectedIndex = 0 Then
                                    uriPage.Controls("uriSyCode" & 1).Select()                      '売上伝票部-商品コード
                                ElseIf DenTab.SelectedIndex = 1 Then
                                    nyuPage.Controls("nyuBikoh" & 1).Select()                       '入金伝票部-備考
                                ElseIf DenTab.SelectedIndex = 2 Then
                                    shiPage.Controls("shiSyCode" & 1).Select()                      '仕入伝票部-商品コード
                                Else
                                    harPage.Controls("harBikoh" & 1).Select()                        '支払伝票部-備考
                                End If
                            End If
                        Else
                            errProc("frmInpDen-denTab_Click", "伝票クリア処理に失敗しました。")
                        End If
                    Else
                        errProc("frmInpDen-denTab_Click", "伝票No表示に失敗しました。")
                    End If
                Else
                    errProc("frmInpDen-denTab_Click", "メモリクリアに失敗しました。")
                End If
            End If
        Catch ex As Exception
            errProc("frmInpDen-denTab_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that row intGyoNo has a product code; the function value defaults to False, so it
    ''' returns False after an empty code has been reported, the row passed to gyoDel and the code
    ''' box reselected. Tab 0 reads uriPage and every other tab reads shiPage, e.g. intGyoNo 3 on
    ''' tab 2 reads shiSyCode3.
    ''' </summary>
    Private Function syCodeCheck(ByVal intGyoNo As Integer) As Boolean
        Try
            If DenTab.SelectedIndex = 0 Then
                If uriPage.Controls("uriSyCode" & (intGyoNo)).Text = Nothing Then       '商品コードの空きチェック
                    MsgBox("商品コードが入力されていません", MsgBoxStyle.Exclamation, "ARTeMiS")
                    gyoDel(intGyoNo)
                    With CType(uriPage.Controls("uriSyCode" & (intGyoNo)), TextBox)
                        .SelectionStart = 0
                        ' Selecting the whole text lets the next keystrokes replace it.
                        .SelectionLength = Len(.Text)
                        .Select()
                    End With
                Else
                    syCodeCheck = True
                End If
            Else
                If shiPage.Controls("shiSyCode" & (intGyoNo)).Text = Nothing Then       '商品コードの空きチェック
                    MsgBox("商品コードが入力されていません", MsgBoxStyle.Exclamation, "ARTeMiS")
                    gyoDel(intGyoNo)
                    With CType(shiPage.Controls("shiSyCode" & (intGyoNo)), TextBox)
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Select()
                    End With
                Else
                    syCodeCheck = True
                End If
            End If
        Catch ex As Exception
            ' Throw without an argument passes the exception with its stack trace on to the
            ' calling event handler.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds the nearest earlier voucher of the current kind and displays it; nothing happens when
    ''' the voucher number box is blank. It returns True whenever no exception escapes, and a failed
    ''' range lookup, clear or display is reported through errProc here rather than through the
    ''' return value.
    ''' </summary>
    Private Function backData() As Boolean
        Dim frmDta As FromToDate
        Dim lngBackDenNo As Long

        Dim strDNum As String()
        Dim blnReturn As Boolean
        Dim strSQL As String

        lngBackDenNo = 0
        strDNum = New String() {"1", "2", "3", "4"}
        Try
            If txtDenNo.Text = Nothing Then
            Else
                ' searchDate fills frmDta with startDay and endDay from the displayed voucher's
                ' date, and every candidate must fall within that range.
                If searchDate(denDate(), frmDta) = False Then
                    errProc("frmInpDen-backData", "検索範囲取得に失敗しました。")
                Else
                    ' Candidates need a number below the current one and a date no later than the
                    ' current date; rows with FS50060 = 99 or FS50260 = '*' are excluded, and
                    ' chkQuery appends further conditions.
                    strSQL = "select FS50050 as DenNo from FS50 where FS50010 =" & "'" & strDNum(DenTab.SelectedIndex) & "'"
                    strSQL = strSQL & " and FS50040 between " & "'" & frmDta.startDay & "'"
                    strSQL = strSQL & " and " & "'" & frmDta.endDay & "'"
                    strSQL = strSQL & " and FS50040 <= " & " '" & denDate() & "'"
                    strSQL = strSQL & " and FS50050 < " & CLng(txtDenNo.Text)
                    strSQL = strSQL & " and FS50060 <> " & 99
                    strSQL = strSQL & " and FS50260 <> " & "'" & "*" & "'"
                    strSQL = strSQL & chkQuery()
                    ' Newest date first, then highest number, so the nearest earlier voucher comes
                    ' first: current voucher 120 on date D with 118 and 119 also on D gives 119
                    ' before 118, while a voucher numbered 119 but dated after D is excluded by
                    ' the date condition.
                    strSQL = strSQL & " order by FS50040 DESC" & ","
                    strSQL = strSQL & "FS50050 DESC" & ","
                    strSQL = strSQL & "FS50060 ASC" '日付、伝票Noの降順、行Noの昇順
                End If
                ' A result of -1 from denNoGet means no candidate: a message is shown and focus
                ' returns to the customer code with its text selected.
                lngBackDenNo = denNoGet(strSQL)
                If lngBackDenNo = -1 Then
                    MsgBox("この方向にはデータがありません。", MsgBoxStyle.Information, "伝票検索")
                    With txtTrCode
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Focus()
                    End With
                Else
                    ' The current tab is cleared before loading so rows of the previous voucher do
                    ' not remain on screen.
                    If DenTab.SelectedIndex = 0 Then
                        blnReturn = urifrmClear(False)
                    ElseIf DenTab.SelectedIndex = 1 Then
                        blnReturn = nyufrmClear(False)
                    ElseIf DenTab.SelectedIndex = 2 Then
                        blnReturn = shifrmClear(False)
                    Else
                        blnReturn = harfrmClear(False)
                    End If
                    If blnReturn = False Then                'Y)伝票フォームのクリア
                        errProc("frmInpDen-backData", "伝票フォームのクリアに失敗しました。")
                    Else
                        strSQL = Nothing
                        ' Loads the rows of the found voucher except FS50060 = 99, in voucher then
                        ' row-number order, and DispMain fills the tab given by the index.
                        strSQL = "select * from FS50 where FS50010 =" & "'" & strDNum(DenTab.SelectedIndex) & "'"
                        strSQL = strSQL & " and FS50050 = " & lngBackDenNo       '現レコードNo
                        strSQL = strSQL & " and FS50060 <> " & 99
                        strSQL = strSQL & " order by FS50050" & "," & "FS50060"   '伝票,行番号の昇順
                        If DispMain(strSQL, DenTab.SelectedIndex) = False Then   '引数に伝票区分
                            errProc("frmInpDen-backData", "データ表示に失敗しました。")
                        End If
                    End If
                End If
            End If
            backData = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filters as backData, but the ascending sort puts the earliest qualifying
    ''' voucher first, so it jumps to the start of the search range instead of one step back:
    ''' candidates 105, 118 and 119 on successive dates give 105.
    ''' </summary>
    Private Function backAllData() As Boolean
        Dim frmDta As FromToDate
        Dim lngBackDenNo As Long
        Dim strDNum As String()
        Dim blnReturn As Boolean
        Dim strSQL As String


        lngBackDenNo = 0
        strDNum = New String() {"1", "2", "3", "4"}
        Try
            If txtDenNo.Text = Nothing Then
            Else
                If searchDate(denDate(), frmDta) = False Then
                    errProc("frmInpDen-backAllData", "検索範囲取得に失敗しました。")
                Else
                    strSQL = "select FS50050 as DenNo from FS50 where FS50010 =" & "'" & strDNum(DenTab.SelectedIndex) & "'"
                    strSQL = strSQL & " and FS50040 between " & "'" & frmDta.startDay & "'"
                    strSQL = strSQL & " and " & "'" & frmDta.endDay & "'"
                    strSQL = strSQL & " and FS50040 <= " & " '" & denDate() & "'"
                    strSQL = strSQL & " and FS50050 < " & CLng(txtDenNo.Text)
                    strSQL = strSQL & " and FS50060 <> " & 99
                    strSQL = strSQL & " and FS50260 <> " & "'" & "*" & "'"
                    strSQL = strSQL & chkQuery()
                    strSQL = strSQL & " order by FS50040" & ","
                    strSQL = strSQL & "FS50050" & ","
                    strSQL = strSQL & "FS50060" '日付、伝票No、行Noの昇順
                End If
                ' Handles -1 and a found number exactly as backData does.
                lngBackDenNo = denNoGet(strSQL)
                If lngBackDenNo = -1 Then
                    MsgBox("この方向にはデータがありません。", MsgBoxStyle.Information, "伝票検索")
                    With txtTrCode
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Focus()
                    End With
                Else
                    If DenTab.SelectedIndex = 0 Then
                        blnReturn = urifrmClear(False)
                    ElseIf DenTab.SelectedIndex = 1 Then
                        blnReturn = nyufrmClear(False)
                    ElseIf DenTab.SelectedIndex = 2 Then
                        blnReturn = shifrmClear(False)
                    Else
                        blnReturn = harfrmClear(False)
                    End If
                    If blnReturn = False Then                'Y)伝票フォームのクリア
                        errProc("frmInpDen-backAllData", "伝票フォームのクリアに失敗しました。")
                    Else
                        strSQL = Nothing
                        strSQL = "select * from FS50 where FS50010 =" & "'" & strDNum(DenTab.SelectedIndex) & "'"
                        strSQL = strSQL & " and FS50050 = " & lngBackDenNo       '現レコードNo
                        strSQL = strSQL & " and FS50060 <> " & 99
                        strSQL = strSQL & " order by FS50050" & "," & "FS50060"   '伝票,行番号の昇順
                        If DispMain(strSQL, DenTab.SelectedIndex) = False Then   '引数に伝票区分
                            errProc("frmInpDen-backAllData", "データ表示に失敗しました。")
                        End If
                    End If
                End If
            End If
            ' As in backData, True only means that no exception occurred.
            backAllData = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Mirrors backData in the other direction: the date must be on or after the current date and
    ''' the number above the current one, sorted ascending so the nearest later voucher comes first,
    ''' e.g. current 120 with 121 and 125 on later dates shows 121.
    ''' </summary>
    Private Function nextData() As Boolean
        Dim frmDta As FromToDate
        Dim lngBackDenNo As Long
        Dim blnReturn As Boolean
        Dim strDNum As String()
        Dim strSQL As String

        lngBackDenNo = 0
        strDNum = New String() {"1", "2", "3", "4"}
        Try
            If txtDenNo.Text = Nothing Then
            Else
                If searchDate(denDate(), frmDta) = False Then
                    errProc("frmInpDen-nextData", "検索範囲取得に失敗しました。")
                Else
                    strSQL = "select FS50050 as DenNo from FS50 where FS50010 =" & "'" & strDNum(DenTab.SelectedIndex) & "'"
                    strSQL = strSQL & " and FS50040 between " & "'" & frmDta.startDay & "'"
                    strSQL = strSQL & " and " & "'" & frmDta.endDay & "'"
                    strSQL = strSQL & " and FS50040 >= " & " '" & denDate() & "'"
                    ' Both conditions must hold, so a higher-numbered voucher dated before the
                    ' current one is skipped.
                    strSQL = strSQL & " and FS50050 > " & CLng(txtDenNo.Text)
                    strSQL = strSQL & " and FS50060 <> " & 99
                    strSQL = strSQL & " and FS50260 <> " & "'" & "*" & "'"
                    strSQL = strSQL & chkQuery()
                    strSQL = strSQL & " order by FS50040" & "," & "FS50050" & "," & "FS50060"
                    '日付、伝票No、行Noの昇順
                End If
                ' -1 again means nothing in this direction, and focus returns to the customer
                ' code.
                lngBackDenNo = denNoGet(strSQL)
                If lngBackDenNo = -1 Then
                    MsgBox("この方向にはデータがありません。", MsgBoxStyle.Information, "伝票検索")
                    With txtTrCode
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Focus()
                    End With
                Else
                    If DenTab.SelectedIndex = 0 Then
                        blnReturn = urifrmClear(False)
                    ElseIf DenTab.SelectedIndex = 1 Then
                        blnReturn = nyufrmClear(False)
                    ElseIf DenTab.SelectedIndex = 2 Then
                        blnReturn = shifrmClear(False)
                    Else
                        blnReturn = harfrmClear(False)
                    End If
                    If blnReturn = False Then                'Y)伝票フォームのクリア
                        errProc("frmInpDen-nextData", "伝票フォームのクリアに失敗しました。")
                    Else
                        strSQL = Nothing
                        strSQL = "select * from FS50 where FS50010 =" & "'" & strDNum(DenTab.SelectedIndex) & "'"
                        strSQL = strSQL & " and FS50050 = " & lngBackDenNo       '現レコードNo
                        strSQL = strSQL & " and FS50060 <> " & 99
                        strSQL = strSQL & " order by FS50050" & "," & "FS50060"   '伝票,行番号の昇順
                        If DispMain(strSQL, DenTab.SelectedIndex) = False Then   '引数に伝票区分
                            errProc("frmInpDen-nextData", "データ表示に失敗しました。")
                        End If
                    End If
                End If
            End If
            ' As in backData, True only means that no exception occurred.
            nextData = True
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
