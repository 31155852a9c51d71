' Handles keyboard and focus navigation for the voucher entry form's four tab pages. Each page's
' row controls are named as a base name followed by a row number, such as uriKin3, and are found
' by building that string and looking it up in the page's Controls. getGyoNo recovers the row
' number from a box name. TextBox_GotFocus, msgDisp, backSkip and backSkipLeft combine that row
' number with DenTab.SelectedIndex to highlight the row label, set the status bar help, or move
' focus back to the preceding field. Pages 0 and 2 have ten rows and pages 1 and 3 have eight. The
' button handlers page between vouchers, open the search form, and let the save button return to
' the last amount box, with the PreviewKeyDown handlers marking Tab and arrow keys as input keys
' so the KeyDown handling receives them.
Option Strict On

Imports System.Text.RegularExpressions

Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks Tab as an input key for boxes whose names start with one of the listed prefixes, so
    ''' Tab reaches the box's own key handling instead of moving focus through the form's tab order.
    ''' Other keys and other boxes are left unchanged.
    ''' </summary>
    Private Sub TextBox_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs)
        '関数：TextBox_PreviewKeyDown
        '機能：TextBoxでTabキーを有効にする
        '返値：無
        '伝調：commonmdl-errProc
        Dim txtBox As TextBox = TryCast(sender, TextBox)

        Try
            ' Each prefix is cut to its own length, so uriSu does not catch uriSyCode boxes, whose
            ' first five characters are uriSy. The uri and shi prefixes name the same fields that
            ' backSkip steps between on pages 0 and 2.
            If Strings.Left(txtBox.Name, 9) = "uriSyCode" _
            Or Strings.Left(txtBox.Name, 9) = "shiSyCode" _
            Or Strings.Left(txtBox.Name, 5) = "uriSu" _
            Or Strings.Left(txtBox.Name, 5) = "shiSu" _
            Or Strings.Left(txtBox.Name, 8) = "uriTanka" _
            Or Strings.Left(txtBox.Name, 8) = "shiTanka" _
            Or Strings.Left(txtBox.Name, 6) = "uriKin" _
            Or Strings.Left(txtBox.Name, 6) = "shiKin" _
            Or Strings.Left(txtBox.Name, 6) = "nyuKin" _
            Or Strings.Left(txtBox.Name, 6) = "harKin" Then
                If e.KeyCode = Keys.Tab Then
                    e.IsInputKey = True
                End If
            End If
        Catch ex As Exception
            ' A sender that is not a TextBox leaves txtBox as Nothing, so reading Name throws and
            ' the exception is logged here.
            errProc("frmInpDen-TextBox_PreviewKeyDown", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Highlights the focused row's label in crimson and resets every other row label on the
    ''' current page. It then passes the row number to that page's row colouring function, selects
    ''' all of the box's text and updates the status bar help.
    ''' </summary>
    Private Sub TextBox_GotFocus(sender As Object, e As EventArgs)
        '関数：TextBox_GotFocus
        '機能：入力されたテキストボックスの行を反転する
        '返値：無
        '伝調：commonmdl-errProc

        Dim txtBox As TextBox = TryCast(sender, TextBox)
        Dim intGyoNo As Integer = 0
        Dim i As Integer = 0

        Try
            ' Senders that are not TextBoxes are ignored entirely.
            If txtBox Is Nothing = False Then

                'テキストボックスの行番号を返す
                intGyoNo = getGyoNo(txtBox)
                ' The tab index decides the page, the label prefix and the row count: indexes 0
                ' and 2 loop over ten labels, and 1 and 3 over eight. If getGyoNo returns 0
                ' because the name is not in its list, no label matches and all of them are reset.
                Select Case DenTab.SelectedIndex
                    Case 0
                        'uriPage内の行ラベルを配色設定にして、入力中の行のラベルのみ反転させる
                        For i = 1 To 10
                            If i = intGyoNo Then
                                uriPage.Controls(("lbUriGyo" & CStr(i))).BackColor = Color.Crimson
                            Else
                                uriPage.Controls(("lbUriGyo" & CStr(i))).BackColor = Color.FromKnownColor(KnownColor.Control)
                            End If
                        Next i
                        ' The row colouring functions report failure by returning False. That
                        ' failure is logged through errProc without skipping the text selection
                        ' and status update below.
                        If Not uriGyoColor(intGyoNo) Then
                            errProc("frmInpDen-TextBox_GotFocus", "行反転処理に失敗しました")
                        End If
                    Case 1
                        'nyuPage内の行ラベルを配色設定にして、入力中の行のラベルのみ反転させる
                        For i = 1 To 8
                            If i = intGyoNo Then
                                nyuPage.Controls(("lbNyuGyo" & CStr(i))).BackColor = Color.Crimson
                            Else
                                nyuPage.Controls(("lbNyuGyo" & CStr(i))).BackColor = Color.FromKnownColor(KnownColor.Control)
                            End If
                        Next i
                        If Not nyuGyoColor(intGyoNo) Then
                            errProc("frmInpDen-TextBox_GotFocus", "行反転処理に失敗しました")
                        End If
                    Case 2
                        'shiPage内の行ラベルを配色設定にして、入力中の行のラベルのみ反転させる
                        For i = 1 To 10
                            If i = intGyoNo Then
                                shiPage.Controls(("lbShiGyo" & CStr(i))).BackColor = Color.Crimson
                            Else
                                shiPage.Controls(("lbShiGyo" & CStr(i))).BackColor = Color.FromKnownColor(KnownColor.Control)
                            End If
                        Next i
                        If Not shiGyoColor(intGyoNo) Then
                            errProc("frmInpDen-TextBox_GotFocus", "行反転処理に失敗しました")
                        End If
                    Case 3
                        'harPage内の行ラベルを配色設定にして、入力中の行のラベルのみ反転させる
                        For i = 1 To 8
                            If i = intGyoNo Then
                                harPage.Controls(("lbHarGyo" & CStr(i))).BackColor = Color.Crimson
                            Else
                                harPage.Controls(("lbHarGyo" & CStr(i))).BackColor = Color.FromKnownColor(KnownColor.Control)
                            End If
                        Next i
                        If Not harGyoColor(intGyoNo) Then
                            errProc("frmInpDen-TextBox_GotFocus", "行反転処理に失敗しました")
                        End If
                End Select

                'テキストを反転させる
                With txtBox
                    ' Selecting from 0 to the text length highlights the whole content so typing
                    ' replaces it; an empty box gives a length of 0.
                    .SelectionStart = 0
                    .SelectionLength = Len(.Text)
                End With

                'メッセージを表示させる
                msgDisp(txtBox)
            End If
        Catch ex As Exception
            errProc("frmInpDen-TextBox_GotFocus", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Strips every digit from the name and compares the remainder with the known base names for
    ''' exact equality. On a match, removing the base name leaves the digits, which are converted to
    ''' the row number. Example: uriTanka10 becomes uriTanka and matches that entry, and removing
    ''' uriTanka from uriTanka10 leaves 10. A name outside the list returns 0.
    ''' </summary>
    Private Function getGyoNo(ByVal txtBox As TextBox) As Integer
        '関数：getGyoNo
        '機能：TextBoxの末尾の行番号を返す
        '返値：行番号（shiSyName1—>1）
        '伝調：
        Dim result As Integer
        Dim s As String
        Dim list() As String = New String() {}
        Dim i As Integer = 0

        Try
            ' Because the comparison is exact equality, uriTan and uriTanka can both be listed
            ' without one shadowing the other. A new row field must be added here, or its row
            ' number comes back as 0.
            list = New String() { _
                                "uriSyCode" _
                                , "uriSyName" _
                                , "uriKikaku" _
                                , "uriSu" _
                                , "uriTan" _
                                , "uriTanka" _
                                , "uriGenka" _
                                , "uriKin" _
                                , "uriZei" _
                                , "uriTana" _
                                , "nyuBikoh" _
                                , "nyuKin" _
                                , "shiSyCode" _
                                , "shiSyName" _
                                , "shiKikaku" _
                                , "shiSu" _
                                , "shiTan" _
                                , "shiTanka" _
                                , "shiKin" _
                                , "shiZei" _
                                , "shiTana" _
                                , "harBikoh" _
                                , "harKin"}

            For Each s In list
                ' The pattern alternates the ten digits, so digits are removed anywhere in the
                ' name, not only at its end.
                If s = Regex.Replace(txtBox.Name, "0|1|2|3|4|5|6|7|8|9", "") Then
                    ' Replace removes the base name only where it appears unbroken. If digits sat
                    ' inside the base name, the text is left unchanged, CInt throws, and the Catch
                    ' rethrows the exception to the caller.
                    result = CInt(txtBox.Name.Replace(s, ""))
                    Exit For
                End If
            Next s
        Catch ex As Exception
            Throw
        End Try

        Return result

    End Function
    ''' <summary>
    ''' Moves focus back one field along the short entry path. On pages 0 and 2 the path is SyCode,
    ''' Su, Tanka, Kin within a row, and on pages 1 and 3 it is Bikoh then Kin. From a row's first
    ''' field it goes to the previous row's Kin, and from row 1 to txtTrCode. The target gets all
    ''' its text selected and is then selected, and the function returns True.
    ''' </summary>
    Private Function backSkip(ByVal txtBox As TextBox, ByVal intGyoNo As Integer) As Boolean
        '関数：backSkip
        '機能：テキストを反転してbackSkip
        '返値：無
        '伝調：
        Dim result As New TextBox

        Try
            If DenTab.SelectedIndex = 0 Then

                ' Example: with uriSu4 focused the target is uriSyCode4, and from uriSyCode4 it is
                ' uriKin3.
                If Strings.Left(txtBox.Name, 5) = "uriSu" Then
                    result = CType(uriPage.Controls(("uriSyCode" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 8) = "uriTanka" Then
                    result = CType(uriPage.Controls(("uriSu" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 6) = "uriKin" Then
                    result = CType(uriPage.Controls(("uriTanka" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 9) = "uriSyCode" Then
                    If intGyoNo = 1 Then
                        result = txtTrCode
                    Else
                        result = CType(uriPage.Controls(("uriKin" & CStr(intGyoNo - 1))), TextBox)
                    End If
                End If

            ElseIf DenTab.SelectedIndex = 2 Then

                If Strings.Left(txtBox.Name, 5) = "shiSu" Then
                    result = CType(shiPage.Controls(("shiSyCode" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 8) = "shiTanka" Then
                    result = CType(shiPage.Controls(("shiSu" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 6) = "shiKin" Then
                    result = CType(shiPage.Controls(("shiTanka" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 9) = "shiSyCode" Then
                    If intGyoNo = 1 Then
                        result = txtTrCode
                    Else
                        result = CType(shiPage.Controls(("shiKin" & CStr(intGyoNo - 1))), TextBox)
                    End If
                End If

            ElseIf DenTab.SelectedIndex = 1 Or DenTab.SelectedIndex = 3 Then
                ' Mid(name, 4, 5) reads characters 4 to 8, which is Bikoh for both nyuBikoh and
                ' harBikoh, so one test covers both pages.
                If intGyoNo = 1 Then
                    If Mid(txtBox.Name, 4, 5) = "Bikoh" Then
                        result = txtTrCode
                    ElseIf Strings.Left(txtBox.Name, 6) = "nyuKin" Then
                        result = CType(nyuPage.Controls(("nyuBikoh" & CStr(intGyoNo))), TextBox)
                    ElseIf Strings.Left(txtBox.Name, 6) = "harKin" Then
                        result = CType(harPage.Controls(("harBikoh" & CStr(intGyoNo))), TextBox)
                    End If
                Else
                    If Mid(txtBox.Name, 4, 5) = "Bikoh" Then
                        If DenTab.SelectedIndex = 1 Then
                            ' Row n's Bikoh steps back to row n-1's Kin on whichever of the two
                            ' pages is showing.
                            result = CType(nyuPage.Controls(("nyuKin" & CStr(intGyoNo - 1))), TextBox)
                        Else
                            result = CType(harPage.Controls(("harKin" & CStr(intGyoNo - 1))), TextBox)
                        End If
                    ElseIf Strings.Left(txtBox.Name, 6) = "nyuKin" Then
                        result = CType(nyuPage.Controls(("nyuBikoh" & CStr(intGyoNo))), TextBox)
                    ElseIf Strings.Left(txtBox.Name, 6) = "harKin" Then
                        result = CType(harPage.Controls(("harBikoh" & CStr(intGyoNo))), TextBox)
                    End If
                End If
            End If

            'テキストを反転させる
            With result
                ' If no branch matched, result is still the detached TextBox created at its
                ' declaration, so this selection does not move the form's focus. A control name
                ' missing from the page makes CType yield Nothing, and this block then throws to
                ' the caller.
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
                .Select()
            End With

            backSkip = True
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Moves focus back one field through every column of a row, and handles pages 0 and 2 only. On
    ''' page 0 the order is Kin, Genka, Tanka, Tan, Su, Kikaku, SyName, SyCode. Page 2 uses the same
    ''' order without Genka. From SyCode it goes to the previous row's Kin, or to txtTrCode from row
    ''' 1.
    ''' </summary>
    Private Function backSkipLeft(ByVal txtBox As TextBox, ByVal intGyoNo As Integer) As Boolean
        '関数：backSkipLeft
        '機能：テキストを反転してbackSkipLeft
        '返値：無
        '伝調：
        Dim result As New TextBox

        Try
            If DenTab.SelectedIndex = 0 Then

                If Strings.Left(txtBox.Name, 6) = "uriKin" Then
                    result = CType(uriPage.Controls(("uriGenka" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 8) = "uriGenka" Then
                    result = CType(uriPage.Controls(("uriTanka" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 8) = "uriTanka" Then
                    result = CType(uriPage.Controls(("uriTan" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 6) = "uriTan" Then
                    result = CType(uriPage.Controls(("uriSu" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 5) = "uriSu" Then
                    result = CType(uriPage.Controls(("uriKikaku" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 9) = "uriKikaku" Then
                    result = CType(uriPage.Controls(("uriSyName" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 9) = "uriSyName" Then
                    result = CType(uriPage.Controls(("uriSyCode" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 9) = "uriSyCode" Then
                    If intGyoNo = 1 Then
                        result = txtTrCode
                    Else
                        result = CType(uriPage.Controls(("uriKin" & CStr(intGyoNo - 1))), TextBox)
                    End If
                End If

            ElseIf DenTab.SelectedIndex = 2 Then

                If Strings.Left(txtBox.Name, 6) = "shiKin" Then
                    result = CType(shiPage.Controls(("shiTanka" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 8) = "shiTanka" Then
                    result = CType(shiPage.Controls(("shiTan" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 6) = "shiTan" Then
                    result = CType(shiPage.Controls(("shiSu" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 5) = "shiSu" Then
                    result = CType(shiPage.Controls(("shiKikaku" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 9) = "shiKikaku" Then
                    result = CType(shiPage.Controls(("shiSyName" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 9) = "shiSyName" Then
                    result = CType(shiPage.Controls(("shiSyCode" & CStr(intGyoNo))), TextBox)
                ElseIf Strings.Left(txtBox.Name, 9) = "shiSyCode" Then
                    If intGyoNo = 1 Then
                        result = txtTrCode
                    Else
                        result = CType(shiPage.Controls(("shiKin" & CStr(intGyoNo - 1))), TextBox)
                    End If
                End If
            End If

            'テキストを反転させる
            With result
                ' On pages 1 and 3, and for names not listed, result remains the detached TextBox
                ' from the declaration.
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
                .Select()
            End With

            backSkipLeft = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Counts the rows on the current page whose Kin box holds text that IsNumeric accepts; it does
    ''' not search for the highest filled row. With rows 1, 2 and 3 filled it returns 3, and with
    ''' only rows 1 and 3 filled it returns 2. Empty text is not numeric and is not counted.
    ''' </summary>
    Private Function getLastInpGyoNo() As Integer
        '関数：getLastInpGyoNo()
        '機能：金額が入力されている行の数を返す
        '返値：行番号
        '伝調：
        Dim i As Integer = 0
        Dim intLastGyoNo As Integer = 0

        Try
            If DenTab.SelectedIndex = 0 Then
                For i = 1 To 10
                    If IsNumeric(uriPage.Controls(("uriKin" & CStr(i))).Text) Then
                        intLastGyoNo += 1
                    End If
                Next i
            ElseIf DenTab.SelectedIndex = 1 Then
                For i = 1 To 8
                    If IsNumeric(nyuPage.Controls(("nyuKin" & CStr(i))).Text) Then
                        intLastGyoNo += 1
                    End If
                Next i
            ElseIf DenTab.SelectedIndex = 2 Then
                For i = 1 To 10
                    If IsNumeric(shiPage.Controls(("shiKin" & CStr(i))).Text) Then
                        intLastGyoNo += 1
                    End If
                Next i
            Else
                For i = 1 To 8
                    If IsNumeric(harPage.Controls(("harKin" & CStr(i))).Text) Then
                        intLastGyoNo += 1
                    End If
                Next i
            End If
            getLastInpGyoNo = intLastGyoNo
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Picks the status bar help text from the field kind, found by stripping the digits from the
    ''' name and testing its ending. The kinds are SyCode fields, Bikoh fields and all others. The
    ''' SyCode text differs between row 1, which mentions F12 and Left for back tab, and later rows,
    ''' which mention Esc for writing the voucher.
    ''' </summary>
    Private Sub msgDisp(ByVal txtBox As TextBox)
        '関数：msgDisp
        '機能：ステータスバーに操作説明を表示する
        '返値：無
        '伝調：
        Dim intGyoNo As Integer
        Dim s As String = Nothing

        ' getGyoNo runs before the Try, but an exception from it reaches the caller just as the
        ' rethrow inside would.
        intGyoNo = getGyoNo(txtBox)

        Try
            s = Regex.Replace(txtBox.Name, "0|1|2|3|4|5|6|7|8|9", "")
            ' Right(s, 6) matches both uriSyCode and shiSyCode, and Right(s, 5) matches both
            ' nyuBikoh and harBikoh.
            If Strings.Right(s, 6) = "SyCode" Then
                If intGyoNo > 1 Then
                    ToolStripStatusLabelInfo.Text = "ダブルクリック又は「F1」「↓」キーで商品検索フォームを表示します、;" _
                    & "「Esc」キーで伝票書込みを行います"
                Else
                    ToolStripStatusLabelInfo.Text = "ダブルクリック又は「F1」「↓」キーで商品検索フォームを表示します、" _
                    & "「F12」「←」キーでバックタブします"
                End If
            ElseIf Strings.Right(s, 5) = "Bikoh" Then
                ToolStripStatusLabelInfo.Text = "ダブルクリック又は「F1」「↓」キーで備考検索フォームを表示します、" _
                & "「F12」「←」キーでバックタブします"
            Else
                ToolStripStatusLabelInfo.Text = "「F12」「←」キーでバックタブします"
            End If
        Catch ex As Exception
            Throw
        End Try


    End Sub
    ''' <summary>
    ''' Each paging button calls its data routine and logs both a False result and any exception
    ''' through errProc, so a failure never escapes the click handler.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        '関数：btnBack_Click
        '機能：前伝票を表示する
        '返値：無
        '伝調：commonmdl-errProc
        Try
            If Not backData() Then
                errProc("frmInpDen-btnBack_Click", "前伝票表示に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmInpDen-btnBack_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as btnBack_Click, using backAllData with its own log text.
    ''' </summary>
    Private Sub btnBackAll_Click(sender As Object, e As EventArgs) Handles btnBackAll.Click
        '関数：btnBackAll_Click
        '機能：先頭伝票を表示する
        '返値：無
        '伝調：commonmdl-errProc
        Try
            If Not backAllData() Then
                errProc("frmInpDen-btnBackAll_Click", "先頭伝票表示に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmInpDen-btnBackAll_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern, using nextData.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        '関数：btnNext_Click
        '機能：次伝票を表示する
        '返値：無
        '伝調：commonmdl-errProc
        Try
            If Not nextData() Then
                errProc("frmInpDen-btnNext_Click", "次伝票表示に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmInpDen-btnNext_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern, using nextAllData.
    ''' </summary>
    Private Sub btnNextAll_Click(sender As Object, e As EventArgs) Handles btnNextAll.Click
        '関数：btnNextAll_Click
        '機能：最終伝票を表示する
        '返値：無
        '伝調：commonmdl-errProc
        Try
            If Not nextAllData() Then
                errProc("frmInpDen-btnNextAll_Click", "最終伝票表示に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmInpDen-btnNextAll_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the default frmDenSearch instance inside the MellaVex window at a fixed position of
    ''' 500,120 and brings it to the front. My.Forms returns the same instance until it is disposed,
    ''' so repeated clicks re-show one search form.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        '関数：btnSearch_Click
        '機能：伝票検索フォームを表示する
        '返値：無
        '伝調：commonmdl-errProc
        Try
            With My.Forms.frmDenSearch
                .TopLevel = False
                .Location = New Point(500, 120)
                ' MdiParent alone hosts it in the main window's MDI area (Mono refuses a child form
                ' that was first added to the main window's own Controls).
                .MdiParent = My.Forms.MellaVex
                .Show()
                .BringToFront()
            End With
        Catch ex As Exception
            errProc("frmInpDen-btnSearch_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' F12 or Left on the save button returns focus to the Kin box whose row number equals
    ''' getLastInpGyoNo's count. AndAlso skips the count for other keys, and nothing happens when no
    ''' amount is numeric. Example: three filled rows on page 2 focus shiKin3.
    ''' </summary>
    Private Sub btnSave_KeyDown(sender As Object, e As KeyEventArgs) Handles btnSave.KeyDown
        '関数：btnSave_KeyDown
        '機能：F12・←キーで最後の金額欄に戻る
        '返値：無
        '伝調：commonmdl-errProc
        Try
            If (e.KeyCode = Keys.F12 Or e.KeyCode = Keys.Left) AndAlso getLastInpGyoNo() > 0 Then
                If DenTab.SelectedIndex = 0 Then
                    ' getLastInpGyoNo is evaluated again here; the page has not changed since the
                    ' check, so it returns the same count.
                    uriPage.Controls(("uriKin" & CStr(getLastInpGyoNo))).Focus()
                ElseIf DenTab.SelectedIndex = 1 Then
                    nyuPage.Controls(("nyuKin" & CStr(getLastInpGyoNo))).Focus()
                ElseIf DenTab.SelectedIndex = 2 Then
                    shiPage.Controls(("shiKin" & CStr(getLastInpGyoNo))).Focus()
                Else
                    harPage.Controls(("harKin" & CStr(getLastInpGyoNo))).Focus()
                End If
            End If
        Catch ex As Exception
            errProc("frmInpDen-btnSave_KeyDown", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Buttons normally treat arrow keys as focus navigation. Marking them as input keys delivers
    ''' Left to btnSave_KeyDown instead. Right, Up and Down are delivered to the button as well,
    ''' where btnSave_KeyDown ignores them.
    ''' </summary>
    Private Sub btnSave_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles btnSave.PreviewKeyDown
        '関数：btnSave_PreviewKeyDown
        '機能：ボタンでも矢印キー操作を有効にする
        '返値：無
        '伝調：commonmdl-errProc
        Try
            If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right _
            Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                e.IsInputKey = True
            End If
        Catch ex As Exception
            errProc("frmInpDen-btnSave_PreviewKeyDown", ex.ToString)
        End Try
    End Sub
End Class
