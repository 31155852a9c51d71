Option Explicit On

Partial Public Class frmMT10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs intDataStat again every time the form is activated, not only at load; any exception is
    ''' passed to errProc together with the handler name.
    ''' </summary>
    Private Sub frmMT10_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            Call intDataStat()
        Catch exc As Exception
            Call errProc("frmMT10_Activate", exc.ToString)
        End Try
    End Sub

    Private Sub frmMT10T_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' FixedSingle keeps the user from resizing the form by dragging its border.
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle

            Call toolStripMenuSet(ToolStrip)

            ' Stores the Boolean returned by FETCHCLS.tbExist for "ziptb" in boolExistZipData.
            boolExistZipData = FETCHCLS.tbExist("ziptb")

            'ﾎﾞﾀﾝコントロール
            opent.Checked = True

            Dim tbp As TabPage
            Dim ctr As Object

            'イベント関連付け
            For Each tbp In selTab.TabPages() 'TabControl

                ' Only the direct children of each tab page are visited, so a TextBox nested
                ' inside a panel or group box on a page gets neither the GotFocus handler nor the
                ' menu.
                For Each ctr In tbp.Controls

                    If TypeOf ctr Is TextBox Then

                        AddHandler DirectCast(ctr, TextBox).GotFocus, AddressOf TextBox_GotFocus
                        ' An empty ContextMenuStrip replaces the TextBox's built-in cut/copy/paste
                        ' menu, so right-clicking shows nothing.
                        DirectCast(ctr, TextBox).ContextMenuStrip = New ContextMenuStrip()

                    End If
                Next

            Next


            ' Steps run in a fixed order: viewInit, then intDataStat, then initClr. The print
            ' drop-down is disabled only when both viewInit and initClr succeed; each failure
            ' reports its own message instead.
            If viewInit() Then

                '共通ｺｰﾄﾞ作成
                Call intDataStat()

                If initClr() Then

                    Me.toolStripDropDownPrint.Enabled = False

                Else

                    Call errProc("frmMT10_Load", "初期設定に失敗しました。")

                End If

            Else
                Call errProc("frmMT10_Load", "印刷ビュー設定に失敗しました。")
            End If


        Catch exc As Exception
            Call errProc("frmMT10_Load", exc.ToString)
        End Try

    End Sub
    Private Sub cmbtkZei_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbtkZei.TextChanged

        '取引先ﾃｰﾌﾞﾙからの税区分取り込み
        Dim I As Long = 0
        ' Copies the FT10010R value of every FT10Array item into a list in the same order, so a
        ' position found in the list also indexes the matching FT10Array item.
        Dim SCNT As Long
        Dim ArString As New ArrayList

        Try

            For SCNT = 0 To FT10Array.Count - 1

                ArString.Add(FT10Array.Item(SCNT).FT10010R)

            Next

            ' When zeiInpCheck returns False, the edit is refused. The combo is reset from the
            ' FT10160R value of the record whose code equals the trimmed tkCode text. IndexOf uses
            ' an exact Equals match, so a code that is missing or differs only in case leaves the
            ' combo as the user typed it.
            If zeiInpCheck() = False Then

                MsgBox("伝票入力済みの為「税通知」を変更できません", MsgBoxStyle.Exclamation, "取引先作成")

                'ｶｰｿﾙを移動
                I = ArString.IndexOf(Trim(tkCode.Text))

                If I <> -1 Then

                    If zeiDataSet(cmbtkZei, FT10Array.Item(I).FT10160R) = False Then

                        Call errProc("frmMT10-cmbtkZei_TextChanged", "税区分設定に失敗しました")

                    End If

                End If


            End If

        Catch exc As Exception
            Call errProc("frmMT10_cmbtkZei_TextChanged", exc.ToString)
        End Try


    End Sub

    Private Sub cmbShiZei_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbshiZei.TextChanged

        '請求先ﾃｰﾌﾞﾙからの税区分取り込み
        Dim I As Long = 0
        ' Mirror of cmbtkZei_TextChanged for the second tab: it builds the list from FS10Array and
        ' FS10010R, looks up shiCode, and restores the combo from FS10160R.
        Dim SCNT As Long
        Dim ArString As New ArrayList

        Try

            For SCNT = 0 To FS10Array.Count - 1

                ArString.Add(FS10Array.Item(SCNT).FS10010R)

            Next

            If zeiInpCheck() = False Then

                MsgBox("伝票入力済みの為「税通知」を変更できません", MsgBoxStyle.Exclamation, "取引先作成")

                'ｶｰｿﾙを移動
                I = ArString.IndexOf(Trim(shiCode.Text))

                If I <> -1 Then

                    If zeiDataSet(cmbshiZei, FS10Array.Item(I).FS10160R) = False Then

                        Call errProc("frmMT10-cmbshiZei_TextChanged", "税区分設定に失敗しました")

                    End If

                End If

            End If

        Catch exc As Exception
            Call errProc("frmMT10_cmbshiZei_TextChanged", exc.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Handles both mail buttons; selTab index 0 selects tkMail and any other index selects
    ''' shiMail.
    ''' </summary>
    Private Sub cmdtkMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdtkMail.Click, cmdshiMail.Click
        Dim BoolCheck As Boolean
        Dim STrMail() As String
        Dim tm As New TextBox

        Try

            If selTab.SelectedIndex = 0 Then
                tm = tkMail
            Else
                tm = shiMail
            End If

            ' In VB an empty Text compares equal to vbNullString, so a blank box takes the "not
            ' set" branch.
            If tm.Text <> vbNullString Then

                STrMail = Split(tm.Text, "@")

                ' UBound is 1 only when the text contains exactly one "@". For example, "a@b"
                ' splits into two parts and passes, "ab" gives UBound 0 and "a@b@c" gives 2. A
                ' lone "@" also passes, as two empty parts.
                If UBound(STrMail) = 1 Then

                    BoolCheck = runMail(tm.Text)

                Else

                    MsgBox("メールアドレスが不正です", MsgBoxStyle.Exclamation, "ALTeMiS")

                End If

            Else

                MsgBox("メールアドレスが未設定です", MsgBoxStyle.Exclamation, "ALTeMiS")

            End If

        Catch exc As Exception
            Call errProc("frmMT10-cmdtkMail_Click", exc.ToString)
        End Try

    End Sub

    Private Sub cmdtkZip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdtkZip.Click

        Dim commandStr As String = vbNullString
        Dim zipNoSpace As String
        Dim ar As New ArrayList
        ' Hyphens are stripped only for the query value. The length test below measures the raw
        ' text, hyphens included, so "123-4567" (8 characters) is looked up while "12-345" (6)
        ' goes to the search form.
        zipNoSpace = Replace(tkzipNo.Text, "-", "")

        Try

            If Len(tkzipNo.Text) < 7 Then

                ' Embeds frmZipSearch as a child of MellaVex at a fixed offset, then returns
                ' without querying.
                With frmZipSearch
                    ' TopLevel must be False before the form can be added as a child control of
                    ' the MellaVex container, and Location is relative to that container.
                    .TopLevel = False
                    .Location = New Point(250, 150)
                    MellaVex.Controls.Add(frmZipSearch)
                    .Show()
                    .BringToFront()
                End With

                Exit Sub

            End If

            ' Doubling each single quote keeps it inside the SQL string literal rather than ending
            ' it.
            commandStr = "select * from ziptb where zipCode ='" & Replace(zipNoSpace, "'", "''") & "'"

            ' When zipDataSearch returns True, only the first element of ar is read. Its kenName,
            ' shiname and choName members are resolved at run time through late binding, so a
            ' missing member throws and ends in errProc.
            If FETCHCLS.zipDataSearch(commandStr, ar) = True Then

                '所在地1に都道府県、所在地2に市区町村を自動入力
                With Me
                    .tkAdr1.Text = ar.Item(0).kenName & ar.Item(0).shiname
                    With .tkAdr2
                        .Text = ar.Item(0).choName
                        .SelectionStart = 0 'SELECT START POSITION
                        ' Selecting the whole text and focusing the box lets the user's next
                        ' keystrokes overwrite the filled-in value.
                        .SelectionLength = Len(.Text) 'SELECT WHOLE TEXT
                        .Focus() 'FOCUS ON THE FIELD
                    End With
                End With

            Else

                '「郵便番号検索」を実行（戻ってこない） RESPONSE
                With frmZipSearch
                    ' A failed lookup opens the same embedded search form that a short code opens.
                    .TopLevel = False
                    .Location = New Point(250, 150)
                    MellaVex.Controls.Add(frmZipSearch)
                    .Show()
                    .BringToFront()
                End With

            End If

        Catch exc As Exception
            Call errProc("frmMT10-cmdtkZip_Click", exc.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of cmdtkZip_Click using shizipNo, shiAdr1 and shiAdr2.
    ''' </summary>
    Private Sub cmdshiZip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdshiZip.Click

        Dim commandStr As String = vbNullString
        Dim zipNoSpace As String
        Dim ar As New ArrayList
        zipNoSpace = Replace(shizipNo.Text, "-", "")

        Try

            If Len(shizipNo.Text) < 7 Then

                With frmZipSearch
                    .TopLevel = False
                    .Location = New Point(250, 150)
                    MellaVex.Controls.Add(frmZipSearch)
                    .Show()
                    .BringToFront()
                End With

                Exit Sub

            End If

            commandStr = "select * from ziptb where zipCode ='" & Replace(zipNoSpace, "'", "''") & "'"

            If FETCHCLS.zipDataSearch(commandStr, ar) = True Then

                '所在地1に都道府県、所在地2に市区町村を自動入力
                With Me
                    .shiAdr1.Text = ar.Item(0).kenName & ar.Item(0).shiname
                    With .shiAdr2
                        .Text = ar.Item(0).choName
                        .SelectionStart = 0 'SELECT START POSITION
                        .SelectionLength = Len(.Text) 'SELECT WHOLE TEXT
                        .Focus() 'FOCUS ON THE FIELD
                    End With
                End With

            Else

                '「郵便番号検索」を実行（戻ってこない） RESPONSE
                With frmZipSearch
                    .TopLevel = False
                    .Location = New Point(250, 150)
                    MellaVex.Controls.Add(frmZipSearch)
                    .Show()
                    .BringToFront()
                End With

            End If

        Catch exc As Exception
            Call errProc("frmMT10-cmdshiZip_Click", exc.ToString)
        End Try

    End Sub

    Private Sub Page_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Page.Click

        Try

            ' The first Page tab runs intDataStat and disables printing. Any other tab enables
            ' printing according to viewDisp's result and always disables the update button.
            If Page.SelectedIndex = 0 Then

                Call intDataStat()

                Me.toolStripDropDownPrint.Enabled = False

            Else

                Me.toolStripDropDownPrint.Enabled = viewDisp()

                Me.toolStripItemUpd.Enabled = False

            End If


        Catch exc As Exception
            Call errProc("frmMT10-Page_Click", exc.ToString)
        End Try

    End Sub


    Private Sub selTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selTab.Click

        Try

            ' intDataStat runs before the list refresh on every tab click. The refresh itself
            ' happens only while opent is enabled; otherwise kenlist is just emptied.
            Call intDataStat()
            'ﾘｽﾄ表示処理
            If opent.Enabled = True Then

                ' Here listDisp runs before initClr and txtLock, whereas the option-button
                ' handlers run initClr first. Each failing step reports its own message and stops
                ' the chain.
                If listDisp(False) = True Then

                    If initClr() Then

                        '各テキストロックコントロール
                        If txtLock() = False Then
                            Call errProc("frmMT10-selTab_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
                        End If

                    Else

                        Call errProc("frmMT10-selTab_Click", "初期設定に失敗しました。")

                    End If

                Else
                    Call errProc("frmMT10-selTab_Click", "ﾘｽﾄ表示に失敗しました。")
                End If

            Else
                '画面上のリスト一覧をクリア
                kenlist.Items.Clear()
            End If

        Catch exc As Exception
            Call errProc("frmMT10-selTab_Click", exc.ToString)
        End Try
    End Sub

    Private Sub opent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opent.Click
        Try

            ' Runs initClr, then listDisp(False), then txtLock. Only after all three succeed does
            ' focus move to the code box of the tab in view: tkCode for index 0, otherwise
            ' shiCode.
            If initClr() Then

                If listDisp(False) = False Then
                    Call errProc("frmMT10-opent_Click", "ﾘｽﾄ表示に失敗しました。")
                Else

                    If txtLock() Then

                        If selTab.SelectedIndex = 0 Then
                            tkCode.Focus()
                        Else
                            shiCode.Focus()
                        End If

                    Else
                        Call errProc("frmMT10-opent_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
                    End If

                End If

            Else
                Call errProc("frmMT10-opnet_Click", "初期化に失敗しました。")
            End If

        Catch exc As Exception
            Call errProc("frmMT10-opent_Click", exc.ToString)
        End Try
    End Sub


    Private Sub opsyu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opsyu.Click
        Try

            ' A failed initClr exits at once, so the list is neither refreshed nor locked.
            If initClr() = False Then
                Call errProc("frmMT10-opsyu_Click", "初期化に失敗しました。")
                Exit Sub
            End If

            If listDisp(False) = True Then

                If txtLock() = False Then
                    Call errProc("frmMT10-opsyu_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
                End If

            Else

                Call errProc("frmMT10-opsyu_Click", "ﾘｽﾄ表示に失敗しました。")

            End If

        Catch exc As Exception
            Call errProc("frmMT10-opsyu_Click", exc.ToString)
        End Try
    End Sub

    Private Sub opdel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opdel.Click
        Try

            ' Same sequence as opsyu_Click: initClr, then listDisp(False), then txtLock, with no
            ' focus change afterwards.
            If initClr() = False Then
                Call errProc("frmMT10-opdel_Click", "初期化に失敗しました。")
                Exit Sub
            End If

            If listDisp(False) = True Then

                If txtLock() = False Then
                    Call errProc("frmMT10-opdel_Click", "ﾃｷｽﾄﾛｯｸに失敗しました。")
                End If

            Else

                Call errProc("frmMT10-opdel_Click", "ﾘｽﾄ表示に失敗しました。")

            End If

        Catch exc As Exception
            Call errProc("frmMT10-opdel_Click", exc.ToString)
        End Try
    End Sub


    Private Sub cmbJyo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbJyo.TextChanged
        'ﾘｽﾄ表示
        Try

            ' Refreshes with listDisp(True) only when opent is not checked and the text matches a
            ' list entry. Free text that matches no item leaves SelectedIndex at -1 and is
            ' ignored.
            If opent.Checked = False Then
                If cmbJyo.SelectedIndex <> -1 Then
                    If listDisp(True) = False Then
                        Call errProc("frmMT10-cmbJyo_Click", "ﾘｽﾄﾃﾞｰﾀ表示に失敗しました。")
                    End If
                End If
            End If

        Catch exc As Exception
            Call errProc("frmMT10-cmbJyo_TextChanged", exc.ToString)
        End Try
    End Sub
    Private Sub kenlist_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles kenlist.SelectedIndexChanged


        Try
            '対象ﾃﾞｰﾀﾘｽﾄのクリックイベント(ダブルクリック)
            If kenlist.SelectedIndices.Count > 0 Then

                If dataDisp(kenlist.Text) = True Then
                    'ダブルクリック時にカーソル制御が出来ないため。
                    kenlist.Focus()
                Else
                    Call errProc("frmMT10-tklist_SelectedIndexChanged", "選択ﾃﾞｰﾀ表示に失敗しました。")
                End If

            End If

        Catch exc As Exception
            Call errProc("frmMT10-kenlist_SelectedIndexChanged", exc.ToString)
        End Try
    End Sub

    Private Sub chktkSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chktkSel.Click
        Try

            ' The two combos are editable only while the box is checked and are disabled again
            ' when it is unchecked.
            If chktkSel.Checked = True Then
                cmbtkKh.Enabled = True
                cmbtkZh.Enabled = True
            Else
                cmbtkKh.Enabled = False
                cmbtkZh.Enabled = False

            End If

        Catch exc As Exception
            Call errProc("frmMT10-chktkSel_Click", exc.ToString)
        End Try
    End Sub

    Private Sub chkshiSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkshiSel.Click

        Try

            ' Same rule for the second tab's pair of combos.
            If chkshiSel.Checked = True Then
                cmbshiKh.Enabled = True
                cmbshiZh.Enabled = True
            Else
                cmbshiKh.Enabled = False
                cmbshiZh.Enabled = False
            End If

        Catch exc As Exception
            Call errProc("frmMT10-chkshiSel_Click", exc.ToString)
        End Try
    End Sub

End Class
