' Resets, lists and loads records for the form's two tabs. Every method branches on
' selTab.SelectedIndex: index 0 works on the tk controls and FT10 data, and any other index works
' on the shi controls and FS10 data. initClr empties the active tab and rebuilds its combo boxes
' from fixed choices and from FS41ArrayList and FS42ArrayList. listDisp fetches into the cached
' FT10Array or FS10Array and writes one padded line per record to kenlist; dataDisp takes such a
' line, re-queries by its first 13 characters and fills the fields. The opent, opsyu and opdel
' option buttons decide focus, whether the list is shown and which controls stay usable. Every
' method rethrows any exception and otherwise returns True.
Partial Public Class frmMT10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each combo box is cleared before it is refilled, so repeated calls never duplicate items.
    ''' Each fixed-choice combo ends on its "--" placeholder at index 0.
    ''' </summary>
    Private Function initClr() As Boolean

        Dim ctr As Integer = 0
        Dim cmbAry() As String = New String() {}

        Try

            If selTab.SelectedIndex = 0 Then
                ' The handler is detached while the items are replaced and SelectedIndex is set,
                ' so cmbJyo_TextChanged does not run for this programmatic change. It is
                ' reattached right after.
                RemoveHandler cmbJyo.TextChanged, AddressOf cmbJyo_TextChanged
                With cmbJyo
                    .Items.Clear()
                    .Items.Add("コード")
                    .Items.Add("フリガナ")
                    ' Only tab 0 gets a third search choice. The other branch builds the same
                    ' combo with two items.
                    If selTab.SelectedIndex = 0 Then
                        .Items.Add("担当者")
                    End If
                    .SelectedIndex = 0
                End With
                AddHandler cmbJyo.TextChanged, AddressOf cmbJyo_TextChanged
                tkCode.Text = Nothing

                ' Each entry is FS41010R padded to 3 characters, a space, and the first 8
                ' characters of FS41030R. For example, code "7" becomes "7" plus three spaces
                ' before the name. No item is selected afterwards.
                If FS41ArrayList.Count = 0 Then
                    cmbTanto.Items.Clear()
                Else
                    With cmbTanto
                        .Items.Clear()
                        For ctr = 0 To FS41ArrayList.Count - 1
                            .Items.Add(FS41ArrayList(ctr).FS41010R.PadRight(3) & " " & _
                                     Strings.Left(FS41ArrayList(ctr).FS41030R, 8))
                        Next
                    End With
                End If

                tkName.Text = Nothing
                tkFuri.Text = Nothing
                tkzipNo.Text = Nothing
                tkAdr1.Text = Nothing
                tkAdr2.Text = Nothing
                tkTel.Text = Nothing
                tkFax.Text = Nothing
                tkMail.Text = Nothing
                ' The "--" placeholder is added even when FS42ArrayList is empty. SelectedIndex is
                ' set only when records exist, so an empty collection leaves nothing selected.
                With cmbtkShime
                    .Items.Clear()
                    .Items.Add("--")
                End With
                If FS42ArrayList.Count = 0 Then
                Else
                    With cmbtkShime
                        For ctr = 0 To FS42ArrayList.Count - 1
                            ' Each entry's text comes from COMMONMDL.shimeChar applied to
                            ' FS42010R, in the order of FS42ArrayList.
                            .Items.Add(COMMONMDL.shimeChar(FS42ArrayList(ctr).FS42010R))
                        Next
                        .SelectedIndex = 0
                    End With
                End If
                ' Because of the placeholder, each choice sits at its array position plus one. For
                ' example, "翌月" ends up at index 2.
                cmbAry = New String(4) {"当月", "翌月", "翌々", "3ケ月", "4ケ月"}
                With cmbtkSight
                    .Items.Clear()
                    .Items.Add("--")
                    For ctr = LBound(cmbAry) To UBound(cmbAry)
                        .Items.Add(cmbAry(ctr))
                    Next
                    .SelectedIndex = 0
                End With

                ' The same layout applies here: the placeholder is at 0 and the six choices follow
                ' at indexes 1 to 6.
                cmbAry = New String(5) {"05", "10", "15", "20", "25", "末"}
                With cmbtkDay
                    .Items.Clear()
                    .Items.Add("--")
                    For ctr = LBound(cmbAry) To UBound(cmbAry)
                        .Items.Add(cmbAry(ctr))
                    Next
                    .SelectedIndex = 0
                End With

                cmbAry = New String(2) {"伝票", "請求", "非課税"}
                ' The handler is detached so that resetting the items and selection does not run
                ' cmbtkZei_TextChanged.
                RemoveHandler cmbtkZei.TextChanged, AddressOf cmbtkZei_TextChanged
                With cmbtkZei
                    .Items.Clear()
                    .Items.Add("--")
                    For ctr = LBound(cmbAry) To UBound(cmbAry)
                        .Items.Add(cmbAry(ctr))
                    Next
                    .SelectedIndex = 0
                End With
                AddHandler cmbtkZei.TextChanged, AddressOf cmbtkZei_TextChanged
                ' The integer 0 is converted implicitly, so the box shows the text "0".
                txttkZan.Text = 0
                cmdtkMail.Enabled = False
                ' The postal button is disabled when no postal data exists or opdel is checked.
                ' This method never enables it.
                If boolExistZipData = False Or opdel.Checked Then
                    cmdtkZip.Enabled = False
                End If
                ' In delete mode the check box is unchecked and disabled. In other modes it is
                ' only unchecked, and its Enabled state stays as it was.
                With chktkSel
                    If opdel.Checked Then
                        .Checked = False
                        .Enabled = False
                    Else
                        .Checked = False
                    End If
                End With
                ' The same three rounding choices fill both cmbtkKh and cmbtkZh. Each starts
                ' disabled on its placeholder.
                cmbAry = New String(2) {"四捨五入", "切捨て", "切上げ"}
                With cmbtkKh
                    .Items.Clear()
                    .Items.Add("--")
                    For ctr = LBound(cmbAry) To UBound(cmbAry)
                        .Items.Add(cmbAry(ctr))
                    Next
                    .SelectedIndex = 0
                    .Enabled = False
                End With
                With cmbtkZh
                    .Items.Clear()
                    .Items.Add("--")
                    For ctr = LBound(cmbAry) To UBound(cmbAry)
                        .Items.Add(cmbAry(ctr))
                    Next
                    .SelectedIndex = 0
                    .Enabled = False

                End With
                ' Focus goes to the code box only when opent is checked.
                If opent.Checked Then
                    tkCode.Focus()
                End If
            Else
                ' This branch mirrors tab 0 for the shi controls. cmbJyo gets only two choices,
                ' and there is no staff combo to fill.
                RemoveHandler cmbJyo.TextChanged, AddressOf cmbJyo_TextChanged
                With cmbJyo
                    .Items.Clear()
                    .Items.Add("コード")
                    .Items.Add("フリガナ")
                    .SelectedIndex = 0
                End With
                AddHandler cmbJyo.TextChanged, AddressOf cmbJyo_TextChanged

                shiCode.Text = Nothing
                shiName.Text = Nothing
                shiFuri.Text = Nothing
                shizipNo.Text = Nothing
                shiAdr1.Text = Nothing
                shiAdr2.Text = Nothing
                shiTel.Text = Nothing
                shiFax.Text = Nothing
                shiMail.Text = Nothing
                With cmbshiShime
                    .Items.Clear()
                    .Items.Add("--")
                End With
                If FS42ArrayList.Count = 0 Then
                Else
                    With cmbshiShime
                        For ctr = 0 To FS42ArrayList.Count - 1
                            .Items.Add(COMMONMDL.shimeChar(FS42ArrayList(ctr).FS42010R))
                        Next
                        .SelectedIndex = 0
                    End With
                End If
                cmbAry = New String(4) {"当月", "翌月", "翌々", "3ケ月", "4ケ月"}
                With cmbshiSight
                    .Items.Clear()
                    .Items.Add("--")
                    For ctr = LBound(cmbAry) To UBound(cmbAry)
                        .Items.Add(cmbAry(ctr))
                    Next
                    .SelectedIndex = 0
                End With

                cmbAry = New String(5) {"05", "10", "15", "20", "25", "末"}
                With cmbshiDay
                    .Items.Clear()
                    .Items.Add("--")
                    For ctr = LBound(cmbAry) To UBound(cmbAry)
                        .Items.Add(cmbAry(ctr))
                    Next
                    .SelectedIndex = 0
                End With

                cmbAry = New String(2) {"伝票", "請求", "非課税"}
                RemoveHandler cmbshiZei.TextChanged, AddressOf cmbShiZei_TextChanged
                With cmbshiZei
                    .Items.Clear()
                    .Items.Add("--")
                    For ctr = LBound(cmbAry) To UBound(cmbAry)
                        .Items.Add(cmbAry(ctr))
                    Next
                    .SelectedIndex = 0
                End With
                AddHandler cmbshiZei.TextChanged, AddressOf cmbShiZei_TextChanged
                txtshiZan.Text = 0
                cmdshiMail.Enabled = False
                If boolExistZipData = False Or opdel.Checked Then
                    cmdshiZip.Enabled = False
                End If
                With chkshiSel
                    If opdel.Checked Then
                        .Checked = False
                        .Enabled = False
                    Else
                        .Checked = False
                    End If
                End With
                cmbAry = New String(2) {"四捨五入", "切捨て", "切上げ"}
                With cmbshiKh
                    .Items.Clear()
                    .Items.Add("--")
                    For ctr = LBound(cmbAry) To UBound(cmbAry)
                        .Items.Add(cmbAry(ctr))
                    Next
                    .SelectedIndex = 0
                    .Enabled = False
                End With
                With cmbshiZh
                    .Items.Clear()
                    .Items.Add("--")
                    For ctr = LBound(cmbAry) To UBound(cmbAry)
                        .Items.Add(cmbAry(ctr))
                    Next
                    .SelectedIndex = 0
                    .Enabled = False
                End With
                If opent.Checked Then
                    shiCode.Focus()
                End If
            End If
            Return True

        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its stack trace. The
            ' caller therefore gets either True or the exception.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' The data is re-fetched when the cached array is empty or bool更新 is True. Otherwise the rows
    ''' fetched earlier are reused, so edits show only after a refresh with True.
    ''' </summary>
    Private Function listDisp(Optional ByVal bool更新 As Boolean = False) As Boolean

        Dim boolRet As Boolean
        Dim sqlSTR As String = Nothing
        Dim ctr As Integer = 0

        Try

            If selTab.SelectedIndex = 0 Then
                If FT10Array.Count = 0 Or bool更新 = True Then
                    ' The ORDER BY clause comes from COMMONMDL.sortKeySetMT10, and fetchFT10 fills
                    ' FT10Array. The fetch result kept in boolRet does not change this method's
                    ' return value.
                    sqlSTR = "select * from FT10 order by " + COMMONMDL.sortKeySetMT10() ' ソート順変更
                    boolRet = FETCHCLS.fetchFT10(sqlSTR, FT10Array)
                End If
            Else
                If FS10Array.Count = 0 Or bool更新 = True Then
                    sqlSTR = "select * from FS10 order by " + COMMONMDL.sortKeySetMT10() ' ソート順変更
                    boolRet = FETCHCLS.fetchFS10(sqlSTR, FS10Array)
                End If
            End If

            If selTab.SelectedIndex = 0 Then
                ' With opent checked, the list is emptied and focus goes to the code box, even
                ' though the fetch above has already run.
                If opent.Checked Then
                    kenlist.Items.Clear()
                    tkCode.Focus()

                Else
                    If FT10Array.Count = 0 Then

                        kenlist.Items.Clear()
                    Else
                        With kenlist
                            .Items.Clear()
                            ' BeginUpdate and EndUpdate stop the list from repainting after every
                            ' added item.
                            .BeginUpdate()
                            For ctr = 0 To FT10Array.Count - 1
                                ' Each line is FT10010R padded to 13 characters, one space, and
                                ' then FT10060R. For example, "A01" is followed by 10 spaces, a
                                ' separator space and the name. dataDisp depends on this fixed
                                ' width to read the code back.
                                .Items.Add(String.Format(FT10Array(ctr).FT10010R.PadRight(13)) + " " & FT10Array(ctr).FT10060R)
                            Next
                            .EndUpdate()
                            .Focus()
                        End With
                    End If
                End If
            Else
                If opent.Checked Then
                    kenlist.Items.Clear()
                    shiCode.Focus()
                Else
                    If FS10Array.Count = 0 Then
                        kenlist.Items.Clear()
                    Else
                        With kenlist
                            .Items.Clear()
                            .BeginUpdate()
                            For ctr = 0 To FS10Array.Count - 1
                                ' This uses the same 13-character layout as the FT10 list, so
                                ' dataDisp can read FS10 lines the same way.
                                .Items.Add(String.Format(FS10Array(ctr).FS10010R.PadRight(13)) + " " & FS10Array(ctr).FS10060R)
                            Next
                            .EndUpdate()
                            .Focus()
                        End With
                    End If
                End If
            End If
            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' listData is expected to be a kenlist line built by listDisp. Its first 13 characters carry
    ''' the padded code.
    ''' </summary>
    Private Function dataDisp(ByVal listData As String) As Boolean

        Dim sqlSTR As String = Nothing
        Dim FT10Ary As New ArrayList
        Dim FS10Ary As New ArrayList
        Dim ctr As Integer = 0

        Try

            If selTab.SelectedIndex = 0 Then
                sqlSTR = "select * from FT10 where"
                ' The first 13 characters are trimmed of padding, and single quotes are doubled so
                ' the code fits inside the SQL literal. For example, O'K becomes 'O''K'.
                sqlSTR += " FT10010 = '" + Trim(Strings.Left(listData, 13)).Replace("'", "''") + "'"

                If FETCHCLS.fetchFT10(sqlSTR, FT10Ary) = False Then
                    errProc("frmMT10-DataDisp", "表示ﾃﾞｰﾀ取得に失敗しました。")
                Else
                    ' Only the first fetched row is used. The code is shown first, and the other
                    ' fields are filled only when 保守用担当者セット returns True for FT10020R.
                    tkCode.Text = FT10Ary(0).FT10010R
                    If 保守用担当者セット(FT10Ary(0).FT10020R) = True Then
                        tkName.Text = FT10Ary(0).FT10060R
                        tkFuri.Text = FT10Ary(0).FT10070R
                        tkzipNo.Text = FT10Ary(0).FT10080R
                        tkAdr1.Text = FT10Ary(0).FT10090R
                        tkAdr2.Text = FT10Ary(0).FT10100R
                        tkTel.Text = FT10Ary(0).FT10110R
                        tkFax.Text = FT10Ary(0).FT10120R
                        tkMail.Text = FT10Ary(0).FT10130R
                        ' The three setters form an ElseIf chain. After the first failure, the
                        ' later setters are skipped and only that failure is reported through
                        ' errProc. The balance is still shown.
                        If shimeDataSet(cmbtkShime, FT10Ary(0).FT10140R) = False Then
                            errProc("frmMT10-dataDisp", "締日の表示に失敗しました。")
                        ElseIf yakuDataSet(cmbtkSight, cmbtkDay, FT10Ary(0).FT10150R) = False Then
                            errProc("frmMT10-dataDisp", "約定の表示に失敗しました。")
                        ElseIf zeiDataSet(cmbtkZei, FT10Ary(0).FT10160R) = False Then
                            errProc("frmMT10-dataDisp", "税通知の表示に失敗しました。")
                        End If
                        ' The format "###,##0" adds thousands separators and always shows at least
                        ' one digit. For example, 1234567 becomes "1,234,567" and 0 becomes "0".
                        txttkZan.Text = Format(FT10Ary(0).FT10170R, "###,##0")

                        ' The mail button is enabled only if the address still has characters
                        ' after all spaces are removed. For example, "   " leaves length 0 and
                        ' disables it.
                        If Len(Replace(FT10Ary(0).FT10130R, " ", "")) <> 0 Then
                            cmdtkMail.Enabled = True
                        Else
                            cmdtkMail.Enabled = False
                        End If
                    End If
                End If
            Else
                ' This is the same lookup against FS10. There is no 保守用担当者セット gate, so every field
                ' is filled once the fetch succeeds.
                sqlSTR = "select * from FS10 where"
                sqlSTR += " FS10010 = '" + Trim(Strings.Left(listData, 13)).Replace("'", "''") + "'"

                If FETCHCLS.fetchFS10(sqlSTR, FS10Ary) = False Then
                    errProc("frmMT10-DataDisp", "表示ﾃﾞｰﾀ取得に失敗しました。")
                Else
                    shiCode.Text = FS10Ary(0).FS10010R
                    shiName.Text = FS10Ary(0).FS10060R
                    shiFuri.Text = FS10Ary(0).FS10070R
                    shizipNo.Text = FS10Ary(0).FS10080R
                    shiAdr1.Text = FS10Ary(0).FS10090R
                    shiAdr2.Text = FS10Ary(0).FS10100R
                    shiTel.Text = FS10Ary(0).FS10110R
                    shiFax.Text = FS10Ary(0).FS10120R
                    shiMail.Text = FS10Ary(0).FS10130R

                    If shimeDataSet(cmbshiShime, FS10Ary(0).FS10140R) = False Then
                        errProc("frmMT10-dataDisp", "締日の表示に失敗しました。")
                    ElseIf yakuDataSet(cmbshiSight, cmbshiDay, FS10Ary(0).FS10150R) = False Then
                        errProc("frmMT10-dataDisp", "約定の表示に失敗しました。")
                    ElseIf zeiDataSet(cmbshiZei, FS10Ary(0).FS10160R) = False Then
                        errProc("frmMT10-dataDisp", "税通知の表示に失敗しました。")
                    End If
                    txtshiZan.Text = Format(FS10Ary(0).FS10170R, "###,##0")
                    If Len(Replace(FS10Ary(0).FS10130R, " ", "")) <> 0 Then
                        cmdshiMail.Enabled = True
                    Else
                        cmdshiMail.Enabled = False
                    End If

                    ' Only this tab loads the rounding combos, using FS10030R and FS10040R. This
                    ' step runs even when an earlier setter has failed.
                    If hDataSet(cmbshiKh, cmbshiZh, FS10Ary(0).FS10030R, FS10Ary(0).FS10040R) = False Then
                        errProc("frmMT10-dataDisp", "端数処理設定に失敗しました。")
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' When opsyu or opdel is checked, the active tab's code box becomes read-only and is skipped
    ''' by Tab, so the loaded key cannot be edited. Otherwise the box is editable and reachable by
    ''' Tab again.
    ''' </summary>
    Private Function txtLock() As Boolean

        Try
            If selTab.SelectedIndex = 0 Then
                If opsyu.Checked Or opdel.Checked Then
                    With tkCode
                        .ReadOnly = True
                        .TabStop = False
                    End With

                Else
                    With tkCode
                        .ReadOnly = False
                        .TabStop = True
                    End With
                End If
            Else
                If opsyu.Checked Or opdel.Checked Then
                    With shiCode
                        .ReadOnly = True
                        .TabStop = False
                    End With

                Else
                    With shiCode
                        .ReadOnly = False
                        .TabStop = True
                    End With
                End If
            End If

            Return True

        Catch ex As Exception
            Throw
        End Try


    End Function

End Class
