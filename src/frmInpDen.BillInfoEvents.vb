' Handles keys, double-clicks and focus for the bill date, bill number and bank name boxes, in two
' parallel sets: the nyu controls checked against the amount box "nyuKin5" on nyuPage, and the har
' controls checked against "harKin5" on harPage. In each set, Tab, Enter, or Right with the caret
' at the end moves forward through date, number, bank name and then btnSave. F12, or Left with the
' caret at the start, moves back, and from a date field back to the amount box. Forward moves,
' double-clicks and every key in the bank name boxes first call inpStat; a returned message is
' shown and focus goes to txtTrCode. F1 or Down opens frmTgDate or frmBankSelect as a child form
' inside this form, only for a nonzero amount and, for banks, only when bkExist returns True.
Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Forward keys pass three gates before focus reaches nyuTgNo: inpStat, a nonzero amount in
    ''' nyuKin5, and a date IsDate accepts. Right counts as forward only when SelectionStart equals
    ''' the text length, e.g. caret 10 in a 10-character entry, so Right still moves the caret
    ''' inside the text.
    ''' </summary>
    Private Sub nyuTgDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nyuTgDate.KeyDown
        Dim rtnVal As String = Nothing

        Try

            'タブまたはEnterでキーダウンした場合、次のコントロールへ移動する
            If e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Enter _
                            Or (e.KeyCode = Keys.Right And Len(nyuTgDate.Text) = nyuTgDate.SelectionStart) Then

                'フォーム入力状態を確認
                rtnVal = inpStat()
                ' Under VB string comparison, both Nothing and an empty string pass this test and
                ' count as an acceptable form state.
                If rtnVal = Nothing Then
                    '手形金額が入力されていればＯＫ
                    If CLng(nyuPage.Controls("nyuKin" & CStr(5)).Text) Then
                        '日付チェック
                        If Not IsDate(nyuTgDate.Text) Then
                            ' A failed date check reselects the whole date so the user can retype
                            ' it, and focus stays on this box.
                            MsgBox("手形期日が不正です", vbExclamation, "ARTeMiS")
                            With nyuTgDate
                                .SelectionStart = 0
                                .SelectionLength = Len(.Text)
                                .Focus()
                            End With
                            ' Leaving here skips the move to nyuTgNo below, so an invalid date
                            ' never lets the user move forward.
                            Exit Sub
                        End If
                        With nyuTgNo
                            .SelectionStart = 0
                            .SelectionLength = Len(.Text)
                            .Focus()
                        End With
                    Else
                        ' Reached when CLng gives 0. Empty text never gets here, because CLng of
                        ' an empty string throws and control goes to the Catch instead.
                        MsgBox("手形金額が入力されていません", vbExclamation, "ARTeMiS")
                        nyuPage.Controls("nyuKin" & CStr(5)).Focus()
                    End If
                Else
                    ' rtnVal is the message inpStat built; after showing it, focus goes to the
                    ' header field txtTrCode.
                    MsgBox(rtnVal, vbExclamation, "ARTeMiS")
                    txtTrCode.Focus()
                End If

            ElseIf e.KeyCode = Keys.F12 Or (e.KeyCode = Keys.Left _
                            And nyuTgDate.SelectionStart = 0) Then
                ' The back move needs no inpStat check; Select activates the amount box found by
                ' name on nyuPage.
                nyuPage.Controls("nyuKin" & CStr(5)).Select()
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.Down Then
                ' The CLng result is used as a Boolean: "5000" gives 5000, which is True, and "0"
                ' gives False. Non-numeric text throws into the Catch. Unlike the forward keys,
                ' this branch does not call inpStat.
                If CLng(nyuPage.Controls("nyuKin" & CStr(5)).Text) Then
                    With frmTgDate
                        .Owner = Me
                        ' TopLevel must be False before the form is added to Me.Controls, because
                        ' WinForms refuses a top-level form as a child control; Location is then
                        ' relative to this form's client area.
                        .TopLevel = False
                        .Location = New System.Drawing.Point(250, 150)
                        Me.Controls.Add(frmTgDate)
                        ' Show is modeless, so the lines after it run at once, without waiting for
                        ' a pick. BringToFront keeps the picker above this form's other controls.
                        .Show()
                        .BringToFront()
                    End With
                    ' This checks the date text as it is now, not a value picked in frmTgDate.
                    ' Only a date that is already valid moves focus on to nyuTgNo.
                    If IsDate(nyuTgDate.Text) Then
                        With nyuTgNo
                            .SelectionStart = 0
                            .SelectionLength = Len(.Text)
                            .Focus()
                        End With
                    End If
                Else
                    MsgBox("手形金額が入力されていません", vbExclamation, "ARTeMiS")
                    nyuPage.Controls("nyuKin" & CStr(5)).Focus()
                End If
            ElseIf e.KeyCode = Keys.F2 Then
                ' F2 puts the caret after the last character, clearing the select-all from
                ' GotFocus, so typing adds to the text instead of replacing it; 8 characters give
                ' SelectionStart 8.
                nyuTgDate.SelectionStart = Len(nyuTgDate.Text)
            End If

        Catch ex As Exception
            ' The tag names the form and handler, so errors from CLng or a failed control lookup
            ' can be traced to this handler.
            errProc("frmInpDen-nyuTgDate_KeyDown", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Selecting all on entry lets a new bill number overwrite the old one; Focus on a box already
    ''' gaining focus changes nothing else.
    ''' </summary>
    Private Sub nyuTgNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nyuTgNo.GotFocus

        Try
            With nyuTgNo
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
                .Focus()
            End With
        Catch ex As Exception
            errProc("frmInpDen-nyuTgNo_GotFocus", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Middle field of the nyu chain: forward goes to nyuTgBkName only after inpStat passes; back
    ''' goes to nyuTgDate with no checks.
    ''' </summary>
    Private Sub nyuTgNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nyuTgNo.KeyDown

        Dim rtnVal As String = Nothing

        Try
            If e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Enter _
                            Or (e.KeyCode = Keys.Right And Len(nyuTgNo.Text) = nyuTgNo.SelectionStart) Then
                'フォーム入力状態を確認
                rtnVal = inpStat()
                ' The bill number itself is not checked here; only the overall form state is.
                If rtnVal = Nothing Then
                    With nyuTgBkName
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Focus()
                    End With
                Else
                    MsgBox(rtnVal, vbExclamation, "ARTeMiS")
                    txtTrCode.Focus()
                End If
            ElseIf e.KeyCode = Keys.F12 Or (e.KeyCode = Keys.Left _
                            And nyuTgNo.SelectionStart = 0) Then
                ' Back to the date with the whole text selected, ready to be overwritten.
                With nyuTgDate
                    .SelectionStart = 0
                    .SelectionLength = Len(.Text)
                    .Focus()
                End With
            ElseIf e.KeyCode = Keys.F2 Then 'F2キー 
                ' F2 moves the caret to the end, as in the date handler.
                nyuTgNo.SelectionStart = Len(nyuTgNo.Text)
            End If
        Catch ex As Exception
            errProc("frmInpDen-nyuTgNo_KeyDown", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Select-all on entry, so the bank name field behaves like the other bill fields.
    ''' </summary>
    Private Sub nyuTgBkName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nyuTgBkName.GotFocus

        Try
            With nyuTgBkName
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
                .Focus()
            End With
        Catch ex As Exception
            errProc("frmInpDen-nyuTgBkName_GotFocus", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Uses the same gates as F1 or Down in nyuTgBkName_KeyDown (inpStat, nonzero amount, bkExist),
    ''' but positions the picker according to frmDenSearch.
    ''' </summary>
    Private Sub nyuTgBkName_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles nyuTgBkName.DoubleClick

        Dim rtnVal As String = Nothing

        Try
            'フォーム入力状態を確認
            rtnVal = inpStat()
            If rtnVal = Nothing Then
                If CLng(nyuPage.Controls("nyuKin" & CStr(5)).Text) Then
                    ' When bkExist returns False, only a message is shown; no picker opens and
                    ' focus is not moved.
                    If bkExist() Then
                        With frmBankSelect
                            .Owner = Me
                            .TopLevel = False
                            ' With frmDenSearch visible, the picker opens at (150, 150) instead of
                            ' (250, 150).
                            If Not frmDenSearch.Visible Then
                                .Location = New System.Drawing.Point(250, 150)
                            Else
                                .Location = New System.Drawing.Point(150, 150)
                            End If
                            Me.Controls.Add(frmBankSelect)
                            .Show()
                            .BringToFront()
                        End With
                    Else
                        MsgBox("銀行が未登録です", vbExclamation, "ARTeMiS")
                    End If
                Else
                    ' Unlike the date handlers, focus is not sent to the amount box here.
                    MsgBox("手形金額が入力されていません", vbExclamation, "ARTeMiS")
                End If
            Else
                MsgBox(rtnVal, vbExclamation, "ARTeMiS")
                txtTrCode.Focus()
            End If

        Catch ex As Exception
            errProc("frmInpDen-nyuTgBkName_DoubleClick", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' inpStat runs before the key is examined, so every key press, including F2 and ordinary
    ''' typing, is checked, and a failure pulls focus away to txtTrCode.
    ''' </summary>
    Private Sub nyuTgBkName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nyuTgBkName.KeyDown

        Dim rtnVal As String = Nothing

        Try
            'フォーム入力状態を確認
            rtnVal = inpStat()
            If rtnVal = Nothing Then
                If e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Enter _
                                Or (e.KeyCode = Keys.Right And Len(nyuTgBkName.Text) = nyuTgBkName.SelectionStart) Then
                    ' btnSave is the last stop of the forward chain.
                    btnSave.Focus()
                ElseIf e.KeyCode = Keys.F12 Or (e.KeyCode = Keys.Left _
                                And nyuTgBkName.SelectionStart = 0) Then
                    With nyuTgNo
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Focus()
                    End With
                ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.Down Then
                    ' F1 or Down always opens the picker at (250, 150), whether or not
                    ' frmDenSearch is visible.
                    If CLng(nyuPage.Controls("nyuKin" & CStr(5)).Text) Then
                        If bkExist() Then
                            With frmBankSelect
                                .Owner = Me
                                .TopLevel = False
                                .Location = New System.Drawing.Point(250, 150)
                                Me.Controls.Add(frmBankSelect)
                                .Show()
                                .BringToFront()
                            End With
                        Else
                            MsgBox("銀行が未登録です", vbExclamation, "ARTeMiS")
                        End If
                    Else
                        MsgBox("手形金額が入力されていません", vbExclamation, "ARTeMiS")
                    End If
                ElseIf e.KeyCode = Keys.F2 Then 'F2キー 
                    ' Caret to end, as in the other F2 branches.
                    nyuTgBkName.SelectionStart = Len(nyuTgBkName.Text)
                End If
            Else
                MsgBox(rtnVal, vbExclamation, "ARTeMiS")
                txtTrCode.Focus()
            End If

        Catch ex As Exception
            errProc("frmInpDen-nyuTgBkName_KeyDown", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Select-all on entry for the har date box.
    ''' </summary>
    Private Sub harTgDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles harTgDate.GotFocus

        Try
            With harTgDate
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
                .Focus()
            End With
        Catch ex As Exception
            errProc("frmInpDen-harTgDate_GotFocus", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' A double-click works like F1 or Down in harTgDate_KeyDown but first requires inpStat to
    ''' pass. Because Show does not wait, the IsDate check below sees the text as it was before the
    ''' picker opened.
    ''' </summary>
    Private Sub harTgDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles harTgDate.DoubleClick

        Dim rtnVal As String = Nothing
        Dim updval As String = Nothing

        Try
            'フォーム入力状態を確認
            rtnVal = inpStat()

            If rtnVal = Nothing Then
                ' Nonzero test on harKin5: CLng of "0" is False, and empty or non-numeric text
                ' throws into the Catch.
                If CLng(harPage.Controls("harKin" & CStr(5)).Text) Then

                    With frmTgDate
                        .Owner = Me
                        .TopLevel = False
                        .Location = New System.Drawing.Point(250, 150)
                        Me.Controls.Add(frmTgDate)
                        .Show()
                        .BringToFront()
                    End With

                    If IsDate(harTgDate.Text) Then
                        With harTgNo
                            .SelectionStart = 0
                            .SelectionLength = Len(.Text)
                            .Focus()
                        End With
                    End If

                Else
                    MsgBox("手形金額が入力されていません", vbExclamation, "ARTeMiS")
                    harPage.Controls("harKin" & CStr(5)).Focus()
                End If
            Else
                MsgBox(rtnVal, vbExclamation, "ARTeMiS")
                txtTrCode.Focus()
            End If

        Catch ex As Exception
            errProc("frmInpDen-harTgDate_DoubleClick", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Mirrors nyuTgDate_KeyDown for the har set: the amount box is harKin5 on harPage, and forward
    ''' goes to harTgNo.
    ''' </summary>
    Private Sub harTgDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles harTgDate.KeyDown

        Dim rtnVal As String = Nothing

        Try
            'タブまたはEnterでキーダウンした場合、次のコントロールへ移動する
            If e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Enter _
                            Or (e.KeyCode = Keys.Right And Len(harTgDate.Text) = harTgDate.SelectionStart) Then

                'フォーム入力状態を確認
                rtnVal = inpStat()

                ' Same forward gates in the same order: inpStat, nonzero amount, then a valid
                ' date.
                If rtnVal = Nothing Then
                    '手形金額が入力されていればＯＫ
                    If CLng(harPage.Controls("harKin" & CStr(5)).Text) Then
                        '日付チェック
                        If Not IsDate(harTgDate.Text) Then
                            MsgBox("手形期日が不正です", vbExclamation, "ARTeMiS")
                            With harTgDate
                                .SelectionStart = 0
                                .SelectionLength = Len(.Text)
                                .Focus()
                            End With
                            ' Keeps focus on the invalid date instead of moving to harTgNo.
                            Exit Sub
                        End If
                        With harTgNo
                            .SelectionStart = 0
                            .SelectionLength = Len(.Text)
                            .Focus()
                        End With
                    Else
                        MsgBox("手形金額が入力されていません", vbExclamation, "ARTeMiS")
                        harPage.Controls("harKin" & CStr(5)).Focus()
                    End If
                Else
                    MsgBox(rtnVal, vbExclamation, "ARTeMiS")
                    txtTrCode.Focus()
                End If

            ElseIf e.KeyCode = Keys.F12 Or (e.KeyCode = Keys.Left _
                            And harTgDate.SelectionStart = 0) Then
                ' Back from the date goes to the amount box without calling inpStat.
                harPage.Controls("harKin" & CStr(5)).Select()
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.Down Then

                ' F1 or Down checks only the amount, not inpStat, before opening frmTgDate.
                If CLng(harPage.Controls("harKin" & CStr(5)).Text) Then

                    With frmTgDate
                        .Owner = Me
                        .TopLevel = False
                        .Location = New System.Drawing.Point(250, 150)
                        Me.Controls.Add(frmTgDate)
                        .Show()
                        .BringToFront()
                    End With

                    ' Moves on to harTgNo only if the current text is already a valid date.
                    If IsDate(harTgDate.Text) Then
                        With harTgNo
                            .SelectionStart = 0
                            .SelectionLength = Len(.Text)
                            .Focus()
                        End With
                    End If

                Else
                    MsgBox("手形金額が入力されていません", vbExclamation, "ARTeMiS")
                    harPage.Controls("harKin" & CStr(5)).Focus()
                End If
            ElseIf e.KeyCode = Keys.F2 Then
                ' Caret to end.
                harTgDate.SelectionStart = Len(harTgDate.Text)
            End If

        Catch ex As Exception
            errProc("frmInpDen-harTgDate_KeyDown", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Select-all on entry for the har bill number.
    ''' </summary>
    Private Sub harTgNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles harTgNo.GotFocus

        Try
            With harTgNo
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
                .Focus()
            End With
        Catch ex As Exception
            errProc("frmInpDen-harTgNo_GotFocus", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Handles only the forward and back keys. F2 has no branch here, so it leaves the caret and
    ''' selection as they are.
    ''' </summary>
    Private Sub harTgNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles harTgNo.KeyDown

        Dim rtnVal As String = Nothing

        Try
            If e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Enter _
                            Or (e.KeyCode = Keys.Right And Len(harTgNo.Text) = harTgNo.SelectionStart) Then
                'フォーム入力状態を確認
                rtnVal = inpStat()
                ' Forward to harTgBkName once inpStat passes; the number itself is not checked.
                If rtnVal = Nothing Then
                    With harTgBkName
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Focus()
                    End With
                Else
                    MsgBox(rtnVal, vbExclamation, "ARTeMiS")
                    txtTrCode.Focus()
                End If
            ElseIf e.KeyCode = Keys.F12 Or (e.KeyCode = Keys.Left _
                            And harTgNo.SelectionStart = 0) Then
                ' Back to harTgDate with its whole text selected.
                With harTgDate
                    .SelectionStart = 0
                    .SelectionLength = Len(.Text)
                    .Focus()
                End With
            End If
        Catch ex As Exception
            errProc("frmInpDen-harTgNo_KeyDown", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Select-all on entry for the har bank name.
    ''' </summary>
    Private Sub harTgBkName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles harTgBkName.GotFocus

        Try
            With harTgBkName
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
                .Focus()
            End With
        Catch ex As Exception
            errProc("frmInpDen-harTgBkName_GotFocus", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Same as nyuTgBkName_DoubleClick but reads harKin5 on harPage; frmDenSearch being visible
    ''' shifts the picker to (150, 150).
    ''' </summary>
    Private Sub harTgBkName_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles harTgBkName.DoubleClick

        Dim rtnVal As String = Nothing

        Try
            'フォーム入力状態を確認
            rtnVal = inpStat()
            If rtnVal = Nothing Then
                If CLng(harPage.Controls("harKin" & CStr(5)).Text) Then
                    ' bkExist False shows a message and leaves focus where it is.
                    If bkExist() Then
                        With frmBankSelect
                            .Owner = Me
                            .TopLevel = False
                            If Not frmDenSearch.Visible Then
                                .Location = New System.Drawing.Point(250, 150)
                            Else
                                .Location = New System.Drawing.Point(150, 150)
                            End If
                            Me.Controls.Add(frmBankSelect)
                            .Show()
                            .BringToFront()
                        End With
                    Else
                        MsgBox("銀行が未登録です", vbExclamation, "ARTeMiS")
                    End If
                Else
                    MsgBox("手形金額が入力されていません", vbExclamation, "ARTeMiS")
                End If
            Else
                MsgBox(rtnVal, vbExclamation, "ARTeMiS")
                txtTrCode.Focus()
            End If

        Catch ex As Exception
            errProc("frmInpDen-harTgBkName_DoubleClick", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' As in nyuTgBkName_KeyDown, inpStat is checked on every key before the key is looked at.
    ''' </summary>
    Private Sub harTgBkName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles harTgBkName.KeyDown

        Dim rtnVal As String = Nothing
        Dim updval As String = Nothing

        Try
            'フォーム入力状態を確認
            rtnVal = inpStat()
            If rtnVal = Nothing Then
                If e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Enter _
                                Or (e.KeyCode = Keys.Right And Len(harTgBkName.Text) = harTgBkName.SelectionStart) Then
                    ' End of the har forward chain: focus goes to btnSave.
                    btnSave.Focus()
                ElseIf e.KeyCode = Keys.F12 Or (e.KeyCode = Keys.Left _
                                And harTgBkName.SelectionStart = 0) Then
                    With harTgNo
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Focus()
                    End With
                ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.Down Then
                    ' The picker opens only for a nonzero harKin5 and a True bkExist; on either
                    ' failure only a message is shown.
                    If CLng(harPage.Controls("harKin" & CStr(5)).Text) Then
                        If bkExist() Then
                            With frmBankSelect
                                .Owner = Me
                                .TopLevel = False
                                .Location = New System.Drawing.Point(250, 150)
                                Me.Controls.Add(frmBankSelect)
                                .Show()
                                .BringToFront()
                            End With
                        Else
                            MsgBox("銀行が未登録です", vbExclamation, "ARTeMiS")
                        End If
                    Else
                        MsgBox("手形金額が入力されていません", vbExclamation, "ARTeMiS")
                    End If
                ElseIf e.KeyCode = Keys.F2 Then 'F2キー 
                    ' F2 moves the caret to the end of the bank name.
                    harTgBkName.SelectionStart = Len(harTgBkName.Text)
                End If
            Else
                MsgBox(rtnVal, vbExclamation, "ARTeMiS")
                txtTrCode.Focus()
            End If
        Catch ex As Exception
            errProc("frmInpDen-harTgBkName_KeyDown", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only for text boxes attached to it with AddHandler. If
    ''' sender is not a TextBox, TryCast gives Nothing, and the first property access below throws
    ''' into the Catch.
    ''' </summary>
    Private Sub TextBox_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim nowTextBox As TextBox = TryCast(sender, TextBox)

        Try
            'マウスでクリックしたときにテキストを選択
            With nowTextBox
                ' Selecting the whole text on a click lets the next keystrokes replace the old
                ' value; Select also makes this box the active control.
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
                .Select()
            End With
        Catch ex As Exception
            errProc("frmInpDen-TextBox_MouseDown", ex.ToString)
        End Try

    End Sub
End Class
