' Handles key presses in the detail-line text boxes of the four slip tabs on DenTab, where the
' control name's three-letter prefix (uri, nyu, shi, har) ties a box to a tab and a trailing
' number gives its row. It works out the row with getGyoNo and requires txtTrCode to be filled. It
' then branches on the key: Escape ends entry, Tab/Enter/Right validate and move forward, F1/Down
' open a pick-list form inside this form, Delete removes a row, and Shift+Tab/Left/F12 move back.
' Edits are mirrored into the per-tab arrays SaveSyCode, SaveSu, SaveTanka, SaveKin and SaveGenka,
' indexed by tab and row minus one. Bad input is restored from these arrays, and totals are
' refreshed through reCmp and totalCmp.
Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

    Private Sub TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' The handler expects a TextBox sender; for any other control tb is Nothing, and the first
        ' member access on it throws into the Catch at the end.
        Dim tb As TextBox = TryCast(sender, TextBox)
        ' tb2 holds the control that gets focus next. Each branch that uses it replaces it with a
        ' control looked up by name on the current tab page.
        Dim tb2 As TextBox = New TextBox
        Dim iYcr As Integer = 0
        Dim rSyInfo As syInfo = Nothing
        Dim errWk As String = Nothing
        Dim lnWk As Long = 0
        Dim rtn As String
        ' Captions for the partner-code field, one per tab index 0 to 3. Tabs 0 and 1 share one
        ' word and tabs 2 and 3 share the other, so DenTab.SelectedIndex must stay within 0 to 3.
        Dim koumoku() As String = {}
        Dim iResp As Integer = 0
        Dim istrSup As Boolean = False
        Dim isRight As Boolean = False
        Dim statWk As String = Nothing
        Dim saveMode As String
        Dim confirmMode As String
        Dim denKind() As String
        Dim gyoNo As Integer
        Try
            koumoku = New String() {"得意先", "得意先", "仕入先", "仕入先"}

            ' iYcr is the 1-based row number of the calling box. Every Save array access below
            ' subtracts one, so row 3 reads slot 2.
            iYcr = getGyoNo(tb)                       '呼出もとの行を取得

            ' Rows can't be edited before the partner code is entered. Delete is swallowed so it
            ' doesn't act on the text, the row is cleared through gyoDel, and focus returns to
            ' txtTrCode.
            If txtTrCode.Text = Nothing Then
                If e.KeyCode = Keys.Delete Then e.Handled = True
                MsgBox(koumoku(DenTab.SelectedIndex) + "が入力されていません", MsgBoxStyle.Exclamation, "ARTeMiS")
                gyoDel(iYcr)
                txtTrCode.Focus()
                Exit Sub
            End If

            ' Every plain-key branch lives under this test, so Shift+Tab never reaches the
            ' forward-movement code and is handled only by the block near the end.
            If e.Shift = False Then                   'ノーシフトの場合の処理

                ' Escape ends the slip only when all of these hold: the box is empty, it is on row
                ' 2 or later, inpStat reports nothing, and the box is a product-code or Bikoh
                ' field. Each prefix is checked by its exact length, 9 or 8 characters.
                If iYcr > 1 AndAlso inpStat() = Nothing AndAlso (e.KeyCode = Keys.Escape And tb.Text = Nothing) _
                    AndAlso (Microsoft.VisualBasic.Left(tb.Name, 9) = "uriSyCode" Or Microsoft.VisualBasic.Left(tb.Name, 9) = "shiSyCode" _
                        Or Microsoft.VisualBasic.Left(tb.Name, 8) = "nyuBikoh" Or Microsoft.VisualBasic.Left(tb.Name, 8) = "harBikoh") Then

                    ' The Save key of artemis_sys.ini in the application folder decides the mode.
                    ' Only the exact value "Off" saves straight away. Any other value, including
                    ' an empty one, just moves focus toward the end of the slip.
                    saveMode = IniFileRead("ARTeMiS", "Save", "", filePathName(GetAppPath(), "artemis_sys.ini"))
                    If saveMode = "Off" Then
                        rtn = Nothing
                        denKind = New String() {"売上", "入金", "仕入", "支払"}
                        confirmMode = IniFileRead("ARTeMiS", "Confirm", "", filePathName(GetAppPath(), "artemis_sys.ini"))

                        ' Only "On" asks for confirmation first. With any other value dataSave
                        ' runs without a prompt.
                        If confirmMode = "On" Then
                            rtn = MsgBox("伝票書込みを実行します、よろしいですか", MsgBoxStyle.YesNo + MsgBoxStyle.Information, denKind(DenTab.SelectedIndex) + "伝票")
                            If rtn = vbYes Then
                                ' A successful save leaves the handler at once, skipping every
                                ' later check. A failed save is reported and falls through, but
                                ' Escape matches nothing further down.
                                If dataSave() = True Then
                                    Exit Sub
                                Else
                                    errProc("frmInpDen_TextBox_KeyDown", "伝票書込みに失敗しました")
                                End If
                            End If
                        Else
                            If dataSave() = True Then
                                Exit Sub
                            Else
                                errProc("frmInpDen_TextBox_KeyDown", "伝票書込みに失敗しました")
                            End If
                        End If

                    Else
                        ' When not saving directly, tabs 0 and 2 move to their Bikoh box with its
                        ' whole text selected, while tabs 1 and 3 go to btnSave.
                        If DenTab.SelectedIndex = 0 Then
                            With uriBikoh
                                .SelectionStart = 0
                                .SelectionLength = Len(.Text)
                                .Focus()
                            End With
                        ElseIf DenTab.SelectedIndex = 1 Then
                            btnSave.Focus()
                        ElseIf DenTab.SelectedIndex = 2 Then
                            With shiBikoh
                                .SelectionStart = 0
                                .SelectionLength = Len(.Text)
                                .Focus()
                            End With
                        Else
                            btnSave.Focus()
                        End If
                    End If
                End If

                ' Right counts as "advance" only when the caret sits after the last character. In
                ' "123" with the caret at 3 it advances, but with the caret at 1 it just moves the
                ' caret.
                If e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Enter Or (e.KeyCode = Keys.Right And Len(tb.Text) = tb.SelectionStart) Then
                    ' iResp picks the first index of SaveSyCode: 0 for tab 0 and 1 for tab 2. It
                    ' stays 0 on the other tabs, which don't reach the product-code branch.
                    If DenTab.SelectedIndex = 0 Then
                        iResp = 0
                    ElseIf DenTab.SelectedIndex = 2 Then
                        iResp = 1
                    End If
                    If Microsoft.VisualBasic.Left(tb.Name, 9) = "uriSyCode" Or Microsoft.VisualBasic.Left(tb.Name, 9) = "shiSyCode" Then  '商品コードの際
                        ' On a successful lookup, rSyInfo is read as the product record for the
                        ' typed code.
                        If fetchSyData(tb.Text, rSyInfo) = True Then
                            ' The product counts as changed when nothing was saved for this row
                            ' yet or the fetched code differs from the saved one. That flag goes
                            ' to SyDataSet as istrSup.
                            If SaveSyCode(iResp, iYcr - 1) = Nothing Or rSyInfo.SyCode <> SaveSyCode(iResp, iYcr - 1) Then '商品コードが変わった
                                istrSup = True
                            End If
                            If e.KeyCode = Keys.Right Then                                                                  '上→が行へのカーソル移動である。
                                isRight = True
                            End If
                            ' SyDataSet fills the row from rSyInfo. isRight is True only when the
                            ' row was left with the Right arrow.
                            If SyDataSet(iYcr, rSyInfo, isRight, False, istrSup) = False Then
                                errProc("frmInpDen-TextBox_KeyDown", "商品明細行セットに失敗しました")
                            End If
                        Else
                            ' An unknown code puts back the last code accepted for this row, so
                            ' the box never keeps a code that failed lookup.
                            If DenTab.SelectedIndex = 0 Then
                                tb.Text = SaveSyCode(0, iYcr - 1)
                            Else
                                tb.Text = SaveSyCode(1, iYcr - 1)
                            End If
                        End If

                        '品名（検索絡みカナにも対応）
                    ElseIf (Microsoft.VisualBasic.Left(tb.Name, 9) = "uriSyName" Or Microsoft.VisualBasic.Left(tb.Name, 9) = "shiSyName") And e.KeyCode = Keys.Right Then
                        ' Name and Kikaku fields advance only on Right, and only if syCodeCheck
                        ' accepts the row. This keeps focus from moving along a row with no valid
                        ' product.
                        If syCodeCheck(iYcr) Then
                            If DenTab.SelectedIndex = 0 Then
                                uriPage.Controls("uriKikaku" & iYcr).Select()
                            Else
                                shiPage.Controls("shiKikaku" & iYcr).Select()
                            End If
                        End If

                        '企画（検索絡みカナにも対応）
                    ElseIf (Microsoft.VisualBasic.Left(tb.Name, 9) = "uriKikaku" Or Microsoft.VisualBasic.Left(tb.Name, 9) = "shiKikaku") And e.KeyCode = Keys.Right Then
                        If syCodeCheck(iYcr) Then
                            If DenTab.SelectedIndex = 0 Then
                                uriPage.Controls("uriSu" & iYcr).Select()
                            Else
                                shiPage.Controls("shiSu" & iYcr).Select()
                            End If
                        End If

                    ElseIf Microsoft.VisualBasic.Left(tb.Name, 5) = "uriSu" Or Microsoft.VisualBasic.Left(tb.Name, 5) = "shiSu" Then
                        If syCodeCheck(iYcr) Then
                            If IsNumeric(tb.Text) Then
                                If DenTab.SelectedIndex = 0 Then
                                    ' With FC00320Z equal to "0", quantities are whole numbers.
                                    ' Int rounds down, so "2.7" becomes 2 and "-2.7" becomes -3.
                                    ' Otherwise the value goes through 数量Edit and the editSu(0)
                                    ' format.
                                    If FC00320Z = "0" Then
                                        uriPage.Controls("uriSu" & iYcr).Text = Int(uriPage.Controls("uriSu" & iYcr).Text)
                                    Else
                                        uriPage.Controls("uriSu" & iYcr).Text = Format(数量Edit(CSng(uriPage.Controls("uriSu" & iYcr).Text)), editSu(0))
                                    End If

                                    ' The cleaned text is kept in SaveSu so that a later
                                    ' non-numeric entry can be rolled back to it.
                                    SaveSu(0, iYcr - 1) = uriPage.Controls("uriSu" & iYcr).Text
                                    ' Right goes to the Tan field and Tab/Enter skip straight to
                                    ' Tanka.
                                    If e.KeyCode = Keys.Right Then
                                        uriPage.Controls("uriTan" & iYcr).Select()
                                    Else
                                        uriPage.Controls("uriTanka" & iYcr).Select()
                                    End If
                                Else
                                    If FC00320Z = "0" Then
                                        shiPage.Controls("shiSu" & iYcr).Text = Int(shiPage.Controls("shiSu" & iYcr).Text)
                                    Else
                                        shiPage.Controls("shiSu" & iYcr).Text = Format(数量Edit(CSng(shiPage.Controls("shiSu" & iYcr).Text)), editSu(0))
                                    End If

                                    SaveSu(1, iYcr - 1) = shiPage.Controls("shiSu" & iYcr).Text
                                    If e.KeyCode = Keys.Right Then
                                        shiPage.Controls("shiTan" & iYcr).Select()
                                    Else
                                        shiPage.Controls("shiTanka" & iYcr).Select()
                                    End If
                                End If
                            Else
                                ' A non-numeric quantity is replaced by the last saved value and
                                ' fully selected for retyping.
                                MsgBox("数値を入力して下さい", MsgBoxStyle.Exclamation, "ARTeMiS")
                                With tb
                                    If DenTab.SelectedIndex = 0 Then
                                        .Text = SaveSu(0, iYcr - 1)
                                    Else
                                        .Text = SaveSu(1, iYcr - 1)
                                    End If
                                    .SelectionStart = 0
                                    .SelectionLength = Len(.Text)
                                    .Select()
                                End With
                            End If

                        End If

                    ElseIf Len(tb.Name) < 9 And (Microsoft.VisualBasic.Left(tb.Name, 6) = "uriTan" Or Microsoft.VisualBasic.Left(tb.Name, 6) = "shiTan") And e.KeyCode = Keys.Right Then
                        If syCodeCheck(iYcr) Then
                            If DenTab.SelectedIndex = 0 Then
                                uriPage.Controls("uriTanka" & iYcr).Select()
                            Else
                                shiPage.Controls("shiTanka" & iYcr).Select()
                            End If
                        End If

                    ElseIf Microsoft.VisualBasic.Left(tb.Name, 8) = "uriTanka" Or Microsoft.VisualBasic.Left(tb.Name, 8) = "shiTanka" Then
                        If syCodeCheck(iYcr) Then
                            If IsNumeric(tb.Text) Then
                                If DenTab.SelectedIndex = 0 Then
                                    SaveTanka(0, iYcr - 1) = uriPage.Controls("uriTanka" & iYcr).Text
                                    ' Unit prices are shown with two decimals: "1234.5" becomes
                                    ' "1234.50".
                                    uriPage.Controls("uriTanka" & iYcr).Text = Format(CSng(uriPage.Controls("uriTanka" & iYcr).Text), "######0.00")
                                    ' Line amounts are recomputed first, then the slip totals for
                                    ' the slip date. Focus moves on only if both succeed,
                                    ' otherwise the failing step is reported.
                                    If reCmp() Then
                                        If totalCmp(DenTab.SelectedIndex, denDate()) Then
                                            ' On tab 0, Right steps into the Genka field and
                                            ' Tab/Enter go to the amount field.
                                            If e.KeyCode = Keys.Right Then
                                                tb2 = uriPage.Controls("uriGenka" & iYcr)
                                            Else
                                                tb2 = uriPage.Controls("uriKin" & iYcr)
                                            End If
                                            With tb2
                                                .SelectionStart = 0
                                                .SelectionLength = Len(.Text)
                                                .Focus()
                                            End With
                                        Else
                                            errProc("frmInpDen-TextBox_KeyDown", "合計計算に失敗しました")
                                        End If
                                    Else
                                        errProc("frmInpDen-TextBox_KeyDown", "金額計算に失敗しました")
                                    End If
                                Else
                                    shiPage.Controls("shiTanka" & iYcr).Text = Format(CSng(shiPage.Controls("shiTanka" & iYcr).Text), "######0.00")
                                    SaveTanka(1, iYcr - 1) = shiPage.Controls("shiTanka" & iYcr).Text
                                    If reCmp() Then
                                        If totalCmp(DenTab.SelectedIndex, denDate()) Then
                                            tb2 = shiPage.Controls("shiKin" & iYcr)
                                            With tb2
                                                .SelectionStart = 0
                                                .SelectionLength = Len(.Text)
                                                .Focus()
                                            End With
                                        Else
                                            errProc("frmInpDen-TextBox_KeyDown", "合計計算に失敗しました")
                                        End If
                                    Else
                                        errProc("frmInpDen-TextBox_KeyDown", "金額計算に失敗しました")
                                    End If
                                End If
                            Else
                                ' A non-numeric unit price is rolled back to SaveTanka for the
                                ' same tab and row.
                                MsgBox("数値を入力して下さい", MsgBoxStyle.Exclamation, "伝票入力")
                                With tb
                                    If DenTab.SelectedIndex = 0 Then
                                        .Text = SaveTanka(0, iYcr - 1)
                                    Else
                                        .Text = SaveTanka(1, iYcr - 1)
                                    End If
                                    .SelectionStart = 0
                                    .SelectionLength = Len(.Text)
                                    .Select()
                                End With
                            End If
                        End If

                    ElseIf Microsoft.VisualBasic.Left(tb.Name, 8) = "uriGenka" Then
                        '雑！
                        If DenTab.SelectedIndex = 0 Then
                            If syCodeCheck(iYcr) Then
                                If IsNumeric(tb.Text) Then
                                    SaveGenka(0, iYcr - 1) = uriPage.Controls("uriGenka" & iYcr).Text
                                    uriPage.Controls("uriGenka" & iYcr).Text = Format(CSng(uriPage.Controls("uriGenka" & iYcr).Text), "######0.00")
                                    ' After a valid Genka entry, line and slip totals are
                                    ' recomputed and the amount field is selected.
                                    If reCmp() Then
                                        If totalCmp(DenTab.SelectedIndex, denDate()) Then
                                            tb2 = uriPage.Controls("uriKin" & iYcr)
                                            With tb2
                                                .SelectionStart = 0
                                                .SelectionLength = Len(.Text)
                                                .Focus()
                                            End With
                                        Else
                                            errProc("frmInpDen-TextBox_KeyDown", "合計計算に失敗しました")
                                        End If
                                    End If
                                Else
                                    ' Unlike quantity and unit price, a bad Genka entry is reset
                                    ' to 0 rather than to a saved value.
                                    MsgBox("数値を入力して下さい", MsgBoxStyle.Exclamation, "ARTeMiS")
                                    With tb
                                        .Text = 0
                                        .SelectionStart = 0
                                        .SelectionLength = Len(.Text)
                                        .Select()
                                    End With
                                End If
                            End If
                        End If

                    ElseIf Microsoft.VisualBasic.Left(tb.Name, 6) = "uriKin" Or Microsoft.VisualBasic.Left(tb.Name, 6) = "shiKin" Then
                        If DenTab.SelectedIndex = 0 Then
                            If syCodeCheck(iYcr) Then
                                If IsNumeric(tb.Text) Then
                                    ' The totals are refreshed before the amount is stored. CLng
                                    ' of CSng rounds to the nearest whole number, so "1234.6" is
                                    ' stored as 1235.
                                    If totalCmp(DenTab.SelectedIndex, denDate()) Then
                                        SaveKin(0, iYcr - 1) = CLng(CSng(uriPage.Controls("uriKin" & iYcr).Text))
                                        ' Rows 1 to 9 continue to the next row's product code with
                                        ' its text selected. Row 10 or beyond goes to uriBikoh.
                                        If iYcr < 10 Then
                                            tb2 = uriPage.Controls("uriSyCode" & iYcr + 1)
                                            With tb2
                                                .SelectionStart = 0
                                                .SelectionLength = Len(.Text)
                                                .Select()
                                            End With
                                        Else
                                            uriPage.Controls("uriBikoh").Select()
                                        End If
                                    Else
                                        errProc("frmInpDen-TextBox_KeyDown", "合計計算に失敗しました")
                                    End If
                                Else
                                    ' A non-numeric amount becomes 0 and is selected for retyping.
                                    ' The totals are not refreshed in this case.
                                    MsgBox("数値を入力して下さい", MsgBoxStyle.Exclamation, "ARTeMiS")
                                    With tb
                                        .Text = 0
                                        .SelectionStart = 0
                                        .SelectionLength = Len(.Text)
                                        .Select()
                                    End With
                                End If
                            End If
                        Else
                            If syCodeCheck(iYcr) Then
                                If IsNumeric(tb.Text) Then
                                    If totalCmp(DenTab.SelectedIndex, denDate()) Then
                                        SaveKin(1, iYcr - 1) = CLng(CSng(shiPage.Controls("shiKin" & iYcr).Text))
                                        ' Same flow as tab 0 for the supplier-side amount: rows
                                        ' below 10 move to the next row's shiSyCode, later rows
                                        ' select shiBikoh.
                                        If iYcr < 10 Then
                                            tb2 = shiPage.Controls("shiSyCode" & iYcr + 1)
                                        Else
                                            shiPage.Controls("shiBikoh").Select()
                                        End If
                                        With tb2
                                            .SelectionStart = 0
                                            .SelectionLength = Len(.Text)
                                            .Select()
                                        End With
                                    Else
                                        errProc("frmInpDen-TextBox_KeyDown", "合計計算に失敗しました")
                                    End If
                                Else
                                    MsgBox("数値を入力して下さい", MsgBoxStyle.Exclamation, "ARTeMiS")
                                    With tb
                                        .Text = 0
                                        .SelectionStart = 0
                                        .SelectionLength = Len(.Text)
                                        .Select()
                                    End With
                                End If
                            End If
                        End If

                    ElseIf Microsoft.VisualBasic.Left(tb.Name, 8) = "nyuBikoh" Or Microsoft.VisualBasic.Left(tb.Name, 8) = "harBikoh" Then
                        ' On the nyu and har tabs, each row's Bikoh is followed by the amount on
                        ' the same row. Tab index 1 picks nyuPage and anything else picks harPage.
                        If DenTab.SelectedIndex = 1 Then
                            tb2 = nyuPage.Controls("nyuKin" & iYcr)
                        Else
                            tb2 = harPage.Controls("harKin" & iYcr)
                        End If
                        With tb2
                            .SelectionStart = 0
                            .SelectionLength = Len(.Text)
                            .Select()
                        End With

                    ElseIf Microsoft.VisualBasic.Left(tb.Name, 6) = "nyuKin" Or Microsoft.VisualBasic.Left(tb.Name, 6) = "harKin" Then
                        ' Rows 1 to 7 accept a numeric amount, show it with thousands separators
                        ' ("1234567" becomes "1,234,567"), then move to the next row's Bikoh.
                        If iYcr < 8 Then
                            If IsNumeric(tb.Text) Then
                                tb.Text = Format(CLng(tb.Text), "#,##0")
                                If DenTab.SelectedIndex = 1 Then
                                    tb2 = nyuPage.Controls("nyuBikoh" & iYcr + 1)
                                Else
                                    tb2 = harPage.Controls("harBikoh" & iYcr + 1)
                                End If
                                With tb2
                                    .SelectionStart = 0
                                    .SelectionLength = Len(.Text)
                                    .Select()
                                End With
                            Else
                                MsgBox("数値を入力して下さい", MsgBoxStyle.Exclamation, "ARTeMiS")
                                With tb
                                    .Text = 0
                                    .SelectionStart = 0
                                    .SelectionLength = Len(.Text)
                                    .Select()
                                End With
                            End If
                        Else
                            ' From row 8 on, focus goes to btnSave when the row-5 amount text
                            ' equals 0, otherwise to the date field in the tab's group box.
                            If DenTab.SelectedIndex = 1 Then
                                If nyuPage.Controls("nyuKin" & 5).Text = 0 Then
                                    btnSave.Focus()
                                Else
                                    nyuGp.Controls("nyuTgDate").Focus()
                                End If
                            ElseIf DenTab.SelectedIndex = 3 Then
                                If harPage.Controls("harKin" & 5).Text = 0 Then
                                    btnSave.Focus()
                                Else
                                    harGp.Controls("harTgDate").Focus()
                                End If
                            End If
                        End If
                    End If

                    '入力状態以外は有効 (F1 or ↓ で検索に飛ぶ）
                ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.Down Then
                    If Microsoft.VisualBasic.Left(tb.Name, 9) = "uriSyCode" Or Microsoft.VisualBasic.Left(tb.Name, 9) = "shiSyCode" Then
                        ' The product list opens only when syDataExist is set. 分類データIndex作成 runs
                        ' first, and the current row is passed to Show.
                        If syDataExist = True Then
                            分類データIndex作成()
                            With frmSySelect
                                .Owner = Me
                                .TopLevel = False
                                If frmDenSearch.Visible = False Then
                                    .Location = New Point(250, 150)
                                Else
                                    .Location = New Point(150, 150)
                                End If
                                Me.Controls.Add(frmSySelect)
                                .Show(iYcr, False, False)
                                .BringToFront()
                            End With
                        Else
                            MsgBox("商品登録が未登録です", MsgBoxStyle.Exclamation, "ARTeMiS")
                        End If

                        'Else で　摘要
                    ElseIf tb.Name = "uriBikoh" Or tb.Name = "shiBikoh" Or Microsoft.VisualBasic.Left(tb.Name, 8) = "nyuBikoh" Or Microsoft.VisualBasic.Left(tb.Name, 8) = "harBikoh" Then
                        ' The Bikoh list has preconditions. On tabs 1 and 3 the partner code must
                        ' not be blank even after Trim, which the earlier check misses for
                        ' all-space codes. On tabs 0 and 2 inpStat must report nothing, otherwise
                        ' its message is shown and focus returns to row 1's product code.
                        If DenTab.SelectedIndex = 1 Or DenTab.SelectedIndex = 3 Then
                            If Trim(txtTrCode.Text) = Nothing Then
                                MsgBox(koumoku(DenTab.SelectedIndex) + "が入力されていません", MsgBoxStyle.Exclamation, "ARTeMiS")
                                Exit Sub
                            End If
                        Else
                            statWk = inpStat()
                            If statWk <> Nothing Then
                                MsgBox(statWk, MsgBoxStyle.Information, "ARTeMiS")
                                If DenTab.SelectedIndex = 0 Then
                                    uriPage.Controls("uriSyCode" & 1).Focus()
                                Else
                                    shiPage.Controls("shiSyCode" & 1).Focus()
                                End If
                                Exit Sub
                            End If
                        End If
                        ' The Bikoh list opens only when bkDataExist is set, and it gets the row
                        ' number so it can fill that row.
                        If bkDataExist = True Then
                            With frmBikoSelect
                                .Owner = Me
                                .TopLevel = False
                                If frmDenSearch.Visible = False Then
                                    .Location = New Point(250, 150)
                                Else
                                    .Location = New Point(150, 150)
                                End If
                                Me.Controls.Add(frmBikoSelect)
                                .Show(iYcr)
                                .BringToFront()
                            End With
                        Else
                            MsgBox("備考が未登録です", MsgBoxStyle.Exclamation, "ARTeMiS")
                        End If

                        '新が〜Date なら新日付カレンダーを表示します
                    ElseIf Mid(tb.Name, 4, 6) = "TgDate" Then
                        With frmTgDate
                            .Owner = Me
                            .TopLevel = False
                            .Location = New Point(250, 150)
                            Me.Controls.Add(frmTgDate)
                            .Show()
                            .BringToFront()
                        End With

                        '振込銀行一覧
                    ElseIf Mid(tb.Name, 4, 8) = "TgBkName" Then
                        ' The bank list is offset the same way as the other lists only on tab 1.
                        ' On the other tabs it always opens at the right-hand position.
                        If DenTab.SelectedIndex = 1 Then
                            With frmBankSelect
                                .Owner = Me
                                .TopLevel = False
                                If frmDenSearch.Visible = False Then
                                    .Location = New Point(250, 150)
                                Else
                                    .Location = New Point(150, 150)
                                End If

                                Me.Controls.Add(frmBankSelect)
                                .Show()
                                .BringToFront()
                            End With
                        Else
                            With frmBankSelect
                                .Owner = Me
                                .TopLevel = False
                                .Location = New Point(250, 150)
                                Me.Controls.Add(frmBankSelect)
                                .Show()
                                .BringToFront()
                            End With
                        End If
                    End If

                    'Deleteは削除なのかっ（わぁ〜〜）
                ElseIf e.KeyCode = Keys.Delete Then
                    ' gyoNo is the same row number as iYcr. Marking the key handled on row 1 keeps
                    ' Delete from editing the text there.
                    gyoNo = getGyoNo(tb)
                    If gyoNo = 1 Then e.Handled = True

                    ' Rows are deleted only when inpGyoCnt reports more than one row on this tab,
                    ' and only from the row's first field: product code or Bikoh.
                    If inpGyoCnt(DenTab.SelectedIndex) > 1 Then
                        If Microsoft.VisualBasic.Left(tb.Name, 9) = "uriSyCode" Or Microsoft.VisualBasic.Left(tb.Name, 9) = "shiSyCode" Or Microsoft.VisualBasic.Left(tb.Name, 8) = "nyuBikoh" Or Microsoft.VisualBasic.Left(tb.Name, 8) = "harBikoh" Then
                            If gyoDel(iYcr) = True Then                                     '行削除
                                If DenTab.SelectedIndex = 0 Or DenTab.SelectedIndex = 2 Then
                                    ' For tabs 0 and 2, totals are recomputed after the row is
                                    ' removed. The saved row values are blanked only when that
                                    ' recompute succeeds. Tabs 1 and 3 keep no such arrays here.
                                    If totalCmp(DenTab.SelectedIndex, denDate()) Then       'この関数内で合計行カウントが行われる
                                        If DenTab.SelectedIndex = 0 Then
                                            SaveSyCode(0, gyoNo - 1) = Nothing
                                            SaveSu(0, gyoNo - 1) = 0
                                            SaveTanka(0, gyoNo - 1) = 0
                                            SaveKin(0, gyoNo - 1) = 0
                                        Else
                                            SaveSyCode(1, gyoNo - 1) = Nothing
                                            SaveSu(1, gyoNo - 1) = 0
                                            SaveTanka(1, gyoNo - 1) = 0
                                            SaveKin(1, gyoNo - 1) = 0
                                        End If
                                    Else
                                        errProc("frmInpDen-TextBox_KeyDown", "合計計算に失敗しました")
                                    End If
                                End If
                            Else
                                errProc("frmInpDen-TextBox_KeyDown", "行削除に失敗しました")
                            End If
                        End If
                    Else
                        ' With only one row left, Delete shows a message and puts the saved code
                        ' back into the box instead of deleting.
                        If Microsoft.VisualBasic.Left(tb.Name, 9) = "uriSyCode" Or Microsoft.VisualBasic.Left(tb.Name, 9) = "shiSyCode" Or Microsoft.VisualBasic.Left(tb.Name, 8) = "nyuBikoh" Or Microsoft.VisualBasic.Left(tb.Name, 8) = "harBikoh" Then
                            MsgBox("明細行が一行の際は伝票削除を使います", MsgBoxStyle.Exclamation, "ARTeMiS")
                            If DenTab.SelectedIndex = 0 Then
                                tb.Text = SaveSyCode(0, gyoNo - 1)
                            Else
                                tb.Text = SaveSyCode(1, gyoNo - 1)
                            End If
                        End If
                    End If

                    'F2 編集に入るよ（わぁ〜）
                ElseIf e.KeyCode = Keys.F2 Then
                    ' F2 puts the caret after the last character so typing appends instead of
                    ' replacing.
                    tb.SelectionStart = tb.Text.Length
                End If
            End If

            ' And binds tighter than Or, so this block runs for Shift+Tab, for Left with or
            ' without Shift, and for F12.
            If e.KeyCode = Keys.Tab And e.Shift = True Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.F12 Then

                '金額系統は片寄せ
                If Not Mid(tb.Name, 4, 6) = "SyCode" And Not Mid(tb.Name, 4, 6) = "SyName" And Not Mid(tb.Name, 4, 6) = "Kikaku" _
                    And Not Mid(tb.Name, 4, 3) = "Tan" And Not Mid(tb.Name, 4, 5) = "Bikoh" Then
                    If IsNumeric(tb.Text) = False Then tb.Text = 0
                End If
                ' Backward moves happen only with the caret at the start of the text. On tabs 0
                ' and 2 Left uses backSkipLeft. Every other case (Shift+Tab, F12, or Left on tabs
                ' 1 and 3) uses backSkip.
                If (DenTab.SelectedIndex = 0 Or DenTab.SelectedIndex = 2) And e.KeyCode = Keys.Left Then
                    If tb.SelectionStart = 0 Then
                        If backSkipLeft(tb, iYcr) = False Then
                            errProc("frmInpDen-TextBox_KeyDown", "バックスキップ（←）に失敗しました")
                        End If
                    End If
                Else
                    If tb.SelectionStart = 0 Then
                        If backSkip(tb, iYcr) = False Then
                            errProc("frmInpDen-TextBox_KeyDown", "バックスキップに失敗しました")
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception is passed to errProc with its full text and is not rethrown, so one
            ' failing key press leaves the form running.
            errProc("frmInpDen-TextBox_KeyDown", ex.ToString)
        End Try
    End Sub

End Class
