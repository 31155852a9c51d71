' Checks and resets the detail entry of a slip form with four tab pages, uri, nyu, shi and har,
' which DenTab.SelectedIndex selects with 0, 1, 2 and any other value. The checks, gyoColorDefult,
' tgEnabled, clrProc and TranExist branch on that index. Row boxes are reached by name: a column
' prefix joined to a row number, 1 to 10 on uri and shi and 1 to 8 on nyu and har. The color
' routines paint one row AliceBlue and reset the others, while clrProc, headerClr and tgEnabled
' empty boxes and set focus or enabling, and COMMONMDL and FETCHCLS do the clearing, byte counting
' and database lookups. Each method rethrows its errors with Throw except 取引先Clear, which reports
' them through COMMONMDL.errProc.
Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

#Region " 入力チェック処理 "
    ''' <summary>
    ''' Returns True as soon as one row on the active tab holds usable numbers; if no row does, the
    ''' never-assigned return value stays False. On uri and shi a row counts only when its code box
    ''' is not empty and its quantity, unit price and amount all pass IsNumeric. On nyu and har a
    ''' row counts when its amount is numeric and nonzero. Example: if row 3 holds code A01,
    ''' quantity 2, price 150 and amount 300, the function returns True at i = 3 and the loop stops.
    ''' </summary>
    Private Function meiNumCheck() As Boolean
        '['=================================================
        '      機能：明細の数値チェック
        '      戻値：True    : 数値あり
        '　　　 　False   : 全てなし
        '      備考：[数量]、[単価]、[金額]が数値。
        '      備考：税抜金額計の金額なし判定をするため必要。
        ']'=================================================
        Dim i As Integer = 0
        ' The Catch only rethrows with a bare Throw, which keeps the original stack trace, so the
        ' caller deals with every failure.
        Try
            'うりあげ
            If Me.DenTab.SelectedIndex = 0 Then


                For i = 1 To 10
                    With Me.uriPage


                        ' A row whose code box is empty is skipped whatever its number boxes hold,
                        ' so a stray amount in an unused row never makes the result True.
                        If .Controls("uriSyCode" & i).Text <> vbNullString Then
                            If IsNumeric(.Controls("uriSu" & i).Text) Then
                                If IsNumeric(.Controls("uriTanka" & i).Text) Then
                                    If IsNumeric(.Controls("uriKin" & i).Text) Then
                                        meiNumCheck = True
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    End With
                Next

                'にゅうきん
            ElseIf Me.DenTab.SelectedIndex = 1 Then

                ' The nyu tab has only eight rows and checks no code, quantity or price, only the
                ' amount box of each row.
                For i = 1 To 8
                    With Me.nyuPage
                        If IsNumeric(.Controls("nyuKin" & i).Text) Then
                            ' CLng converts the text and the If reads the Long as a Boolean, so
                            ' only a nonzero amount counts: 0 leaves the result False and the loop
                            ' goes on, while 500 sets True and exits. A numeric value outside the
                            ' Long range makes CLng throw, and the Catch rethrows it.
                            If CLng(.Controls("nyuKin" & i).Text) Then meiNumCheck = True : Exit For
                        End If
                    End With
                Next

                'しいれ
            ElseIf Me.DenTab.SelectedIndex = 2 Then


                For i = 1 To 10
                    With Me.shiPage


                        If .Controls("shiSyCode" & i).Text <> vbNullString Then
                            If IsNumeric(.Controls("shiSu" & i).Text) Then
                                If IsNumeric(.Controls("shiTanka" & i).Text) Then
                                    If IsNumeric(.Controls("shiKin" & i).Text) Then
                                        meiNumCheck = True
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    End With
                Next

                'はらいだし
            Else

                ' The Else branch covers index 3 and any other index, so any tab other than 0, 1
                ' and 2 is checked as har.
                For i = 1 To 8

                    With Me.harPage

                        If IsNumeric(.Controls("harKin" & i).Text) Then
                            If CLng(.Controls("harKin" & i).Text) Then meiNumCheck = True : Exit For
                        End If
                    End With
                Next
            End If


        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Starts from True and turns False at the first failing row. On uri and shi, every row that
    ''' has a code must have numeric quantity, unit price and amount, so code A01 with quantity x
    ''' gives False, and rows without a code are ignored. On nyu and har the result turns False as
    ''' soon as any amount is numeric and nonzero. It therefore stays True there only when every
    ''' amount box is empty, non-numeric or zero.
    ''' </summary>
    Private Function meiAllCheck() As Boolean
        '['=================================================
        '      機能：明細の数値チェック
        '      戻値：True    : 消費税計反映時数値チェック
        '　　　 　False   : 数値入力エラー
        '      備考：消費税計反映時数値チェック
        ']'=================================================
        Dim i As Integer = 0
        Try
            ' Setting True first means a tab with no qualifying rows passes the check.
            meiAllCheck = True
            'うりあげ
            If Me.DenTab.SelectedIndex = 0 Then


                For i = 1 To 10
                    With Me.uriPage


                        If .Controls("uriSyCode" & i).Text <> vbNullString Then
                            If IsNumeric(.Controls("uriSu" & i).Text) = False Then
                                meiAllCheck = False
                                Exit For
                            End If
                            If IsNumeric(.Controls("uriTanka" & i).Text) = False Then
                                meiAllCheck = False
                                Exit For
                            End If
                            If IsNumeric(.Controls("uriKin" & i).Text) = False Then
                                meiAllCheck = False
                                Exit For
                            End If
                        End If
                    End With
                Next

            ElseIf Me.DenTab.SelectedIndex = 1 Then

                For i = 1 To 8

                    With Me.nyuPage

                        If IsNumeric(.Controls("nyuKin" & i).Text) Then
                            ' A nonzero amount gives False here, the reverse of the same test in
                            ' meiNumCheck.
                            If CLng(.Controls("nyuKin" & i).Text) Then meiAllCheck = False : Exit For
                        End If
                    End With
                Next

            ElseIf Me.DenTab.SelectedIndex = 2 Then

                'しいれ

                For i = 1 To 10
                    With Me.shiPage


                        If .Controls("shiSyCode" & i).Text <> vbNullString Then
                            If IsNumeric(.Controls("shiSu" & i).Text) = False Then
                                meiAllCheck = False
                                Exit For
                            End If
                            If IsNumeric(.Controls("shiTanka" & i).Text) = False Then
                                meiAllCheck = False
                                Exit For
                            End If
                            If IsNumeric(.Controls("shiKin" & i).Text) = False Then
                                meiAllCheck = False
                                Exit For
                            End If
                        End If
                    End With
                Next

            Else

                For i = 1 To 8

                    With Me.harPage

                        If IsNumeric(.Controls("harKin" & i).Text) Then
                            If CLng(.Controls("harKin" & i).Text) Then meiAllCheck = False : Exit For
                        End If
                    End With
                Next

            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns a message only when the note box of the uri or shi tab counts more than 40 by
    ''' COMMONMDL.ByteCnt. For a note of 40 or fewer, and on the nyu and har tabs, it returns
    ''' Nothing, so Nothing means the check passed.
    ''' </summary>
    Private Function bikohCheck() As String
        '['=================================================
        '      機能：一括入力時備考（１）の桁数チェック
        '      戻値：エラーメッセージ（桁数ＯＫ時はNothing）
        '      備考：備考（１）の桁数チェック
        ']'=================================================
        Dim strMsg As String : strMsg = Nothing
        Try
            'うりあげ
            If Me.DenTab.SelectedIndex = 0 Then
                ' The limit is inclusive: a count of exactly 40 passes and 41 sets the message.
                If COMMONMDL.ByteCnt(Me.uriBikoh.Text) > 40 Then strMsg = "備考は４０バイトまでで設定します"

            ElseIf Me.DenTab.SelectedIndex = 2 Then

                If COMMONMDL.ByteCnt(Me.shiBikoh.Text) > 40 Then strMsg = "備考は４０バイトまでで設定します"
            End If
            bikohCheck = strMsg
        Catch ex As Exception
            Throw
        End Try
    End Function


#End Region

#Region " 行フォーカス色変更関連処理 "

    ''' <summary>
    ''' Highlights one uri row. Every box named in aryGyo for row intGyoNo turns AliceBlue, and
    ''' every other row is reset, with uriZei and uriTana in Control color and the rest in White.
    ''' Passing 0, or any number outside 1 to 10, matches no row and so resets all ten;
    ''' gyoColorDefult calls it with 0 for that reason. It returns True whenever it completes, since
    ''' any failure is rethrown instead of returned.
    ''' </summary>
    Private Function uriGyoColor(ByVal intGyoNo As Integer) As Boolean
        '['=================================================
        '      機能：売上明細行フォーカス処理
        '      訂正：(H.19,2,20)
        '      戻値：True    : 正常終了
        '      備考：売上明細行カラー変更処理
        ']'=================================================

        Dim i As Integer = 0
        Dim ctl As String
        ' Column prefixes recolored for each row; each is joined to the row number, so uriSu with
        ' row 4 addresses uriSu4.
        Dim aryGyo() As String = New String() {"uriSyCode", "uriSyName", "uriKikaku", "uriSu", "uriTan", "uriTanka", "uriGenka", "uriKin", "uriZei", "uriTana"}
        Try

            For i = 1 To 10
                If i = intGyoNo Then

                    For Each ctl In aryGyo
                        Me.uriPage.Controls(ctl & i).BackColor = Color.AliceBlue
                    Next
                Else
                    For Each ctl In aryGyo
                        ' uriZei and uriTana go back to Control color instead of White, the same
                        ' colors intColor gives them.
                        If ctl = "uriZei" Or ctl = "uriTana" Then
                            Me.uriPage.Controls(ctl & i).BackColor = Color.FromKnownColor(KnownColor.Control)
                        Else
                            Me.uriPage.Controls(ctl & i).BackColor = Color.FromKnownColor(KnownColor.White)
                        End If
                    Next
                End If
            Next

            uriGyoColor = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Applies the same highlight rule to the eight nyu rows, covering only the nyuBikoh and nyuKin
    ''' boxes and resetting both to White; 0 clears every highlight.
    ''' </summary>
    Private Function nyuGyoColor(ByVal intGyoNo As Integer) As Boolean
        '['=================================================
        '      機能：入金明細行フォーカス処理
        '      訂正：H17.8.24
        '      戻値：True    : 正常終了
        '      備考：入金明細行カラー変更処理
        ']'=================================================

        Dim i As Integer = 0
        Dim ctl As String
        Dim aryGyo() As String = New String() {"nyuBikoh", "nyuKin"}


        Try

            For i = 1 To 8
                If i = intGyoNo Then
                    For Each ctl In aryGyo
                        Me.nyuPage.Controls(ctl & i).BackColor = Color.AliceBlue
                    Next
                Else
                    For Each ctl In aryGyo
                        Me.nyuPage.Controls(ctl & i).BackColor = Color.FromKnownColor(KnownColor.White)
                    Next
                End If
            Next
            nyuGyoColor = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Shi version of uriGyoColor with nine columns and no Genka column. shiZei and shiTana reset
    ''' to Control color, and 0 clears every row.
    ''' </summary>
    Private Function shiGyoColor(ByVal intGyoNo As Integer) As Boolean
        '['=================================================
        '      機能：仕入明細行フォーカス処理
        '      訂正：(H.19,2,20)
        '      戻値：True    : 正常終了
        '      備考：仕入明細行カラー変更処理
        ']'=================================================

        Dim i As Integer = 0
        Dim ctl As String
        Dim aryGyo() As String = New String() {"shiSyCode", "shiSyName", "shiKikaku", "shiSu", "shiTan", "shiTanka", "shiKin", "shiZei", "shiTana"}


        Try

            For i = 1 To 10
                If i = intGyoNo Then
                    For Each ctl In aryGyo
                        Me.shiPage.Controls(ctl & i).BackColor = Color.AliceBlue
                    Next
                Else
                    For Each ctl In aryGyo
                        If ctl = "shiZei" Or ctl = "shiTana" Then
                            Me.shiPage.Controls(ctl & i).BackColor = Color.FromKnownColor(KnownColor.Control)
                        Else
                            Me.shiPage.Controls(ctl & i).BackColor = Color.FromKnownColor(KnownColor.White)
                        End If
                    Next
                End If
            Next
            shiGyoColor = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Har version of nyuGyoColor: it covers harBikoh and harKin on eight rows, resets both to
    ''' White, and clears every row when given 0.
    ''' </summary>
    Private Function harGyoColor(ByVal intGyoNo As Integer) As Boolean
        '['=================================================
        '      機能：払出明細行フォーカス処理
        '      訂正：H17.8.24
        '      戻値：True    : 正常終了
        '      備考：払出明細行カラー変更処理
        ']'=================================================


        Dim i As Integer = 0
        Dim ctl As String
        Dim aryGyo() As String = New String() {"harBikoh", "harKin"}


        Try

            For i = 1 To 8
                If i = intGyoNo Then
                    For Each ctl In aryGyo
                        Me.harPage.Controls(ctl & i).BackColor = Color.AliceBlue
                    Next
                Else
                    For Each ctl In aryGyo
                        Me.harPage.Controls(ctl & i).BackColor = Color.FromKnownColor(KnownColor.White)
                    Next
                End If
            Next
            harGyoColor = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears the row highlight on the active tab only. It repaints the row-number labels, such as
    ''' lbUriGyo1 to lbUriGyo10, in Control color, then calls that tab's color routine with 0, which
    ''' matches no row. The other tabs keep whatever colors they had.
    ''' </summary>
    Private Sub gyoColorDefult()
        '['=================================================
        '      機能：行フォーカス時色変更処理
        '      備考：行フォーカス時の色を元に戻す
        ']'=================================================

        Dim i As Integer = 0
        Try
            If Me.DenTab.SelectedIndex = 0 Then
                For i = 1 To 10
                    Me.uriPage.Controls("lbUriGyo" & i).BackColor = Color.FromKnownColor(KnownColor.Control)
                Next
                uriGyoColor(0)

            ElseIf Me.DenTab.SelectedIndex = 1 Then
                For i = 1 To 8
                    Me.nyuPage.Controls("lbNyuGyo" & i).BackColor = Color.FromKnownColor(KnownColor.Control)
                Next
                nyuGyoColor(0)

            ElseIf Me.DenTab.SelectedIndex = 2 Then

                For i = 1 To 10
                    Me.shiPage.Controls("lbShiGyo" & i).BackColor = Color.FromKnownColor(KnownColor.Control)
                Next
                shiGyoColor(0)
            Else
                For i = 1 To 8
                    Me.harPage.Controls("lbHarGyo" & i).BackColor = Color.FromKnownColor(KnownColor.Control)
                Next
                harGyoColor(0)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region " 伝票関連処理 "
    ''' <summary>
    ''' Empties the six partner header boxes and removes every item from cmbTanto. txtDenNo and the
    ''' tab pages are left as they are.
    ''' </summary>
    Private Sub headerClr()
        '['=================================================
        '機能：コントロールのクリア処理
        '戻値：無し
        ']'=================================================
        Try
            With Me
                .txtTrCode.Text = Nothing           '取引先略称コード
                .txtTrName.Text = Nothing           '取引先名称
                .txtTrAdr.Text = Nothing            '取引先住所
                .txtTrShime.Text = Nothing          '取引先締日
                .txtTrYaku.Text = Nothing
                .txtTrZei.Text = Nothing
                ' Items.Clear removes the choices themselves, so cmbTanto has nothing to pick
                ' until it is filled again.
                .cmbTanto.Items.Clear()
            End With
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Empties the three bill boxes (date, number and bank name) and sets their Enabled to blnSw,
    ''' but only on the nyu tab (index 1) or the har tab (index 3); on tabs 0 and 2 it changes
    ''' nothing. The text is cleared whether blnSw enables or disables the boxes.
    ''' </summary>
    Private Sub tgEnabled(ByVal blnSw As Boolean)
        '['=================================================
        '機能:  手形入力可否の設定
        '
        '戻値:無し
        '
        '機能説明：
        '       入金・はらいだしの手形入力テキスト使用可否の設定
        ']'=================================================
        Try
            ' 入金タブの場合
            If Me.DenTab.SelectedIndex = 1 Then
                With Me
                    With .nyuTgDate
                        .Text = Nothing     ' テキスト無し
                        .Enabled = blnSw    ' 使用可否デフォルト
                    End With
                    With .nyuTgNo
                        .Text = Nothing     ' テキスト無し
                        .Enabled = blnSw    ' 使用可否デフォルト
                    End With
                    With .nyuTgBkName
                        .Text = Nothing     ' テキスト無し
                        .Enabled = blnSw    ' 使用可否デフォルト
                    End With
                End With
            ElseIf Me.DenTab.SelectedIndex = 3 Then  ' はらいだしタブの場合
                With Me
                    With .harTgDate
                        .Text = Nothing     ' テキスト無し
                        .Enabled = blnSw    ' 使用可否デフォルト
                    End With
                    With .harTgNo
                        .Text = Nothing     ' テキスト無し
                        .Enabled = blnSw    ' 使用可否デフォルト
                    End With
                    With .harTgBkName
                        .Text = Nothing     ' テキスト無し
                        .Enabled = blnSw    ' 使用可否デフォルト
                    End With
                End With

            End If
        Catch ex As Exception
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Resets the active tab through the matching COMMONMDL clear routine, then calls
    ''' COMMONMDL.clrSaveData, shows the slip number and moves focus. The number and focus change
    ''' only after both clears succeed; a failure at either step is reported through errProc and the
    ''' number is left as it was. It returns True whenever no exception occurs, even after such a
    ''' reported failure.
    ''' </summary>
    Private Function clrProc(Optional ByVal lngDenNo As Long = 0, Optional ByVal clrSw As Boolean = False _
                              ) As Boolean
        '['=================================================
        '      機能：クリアー処理
        '      戻値：True / False
        ']'=================================================
        Dim blnRet As Boolean
        Try
            '伝票タイプにより処理を分岐する。
            If Me.DenTab.SelectedIndex = 0 Then
                blnRet = COMMONMDL.urifrmClear(clrSw)
            ElseIf Me.DenTab.SelectedIndex = 1 Then   '入金の場合
                blnRet = COMMONMDL.nyufrmClear(clrSw)
            ElseIf Me.DenTab.SelectedIndex = 2 Then    '仕入の場合
                blnRet = COMMONMDL.shifrmClear(clrSw)
            Else
                blnRet = COMMONMDL.harfrmClear(clrSw)
            End If

            If blnRet Then
                If COMMONMDL.clrSaveData() Then
                    ' lngDenNo of 0, the default, means a number is fetched from FETCHCLS.GetDenNo
                    ' with the tab index; any other value is shown as given.
                    If lngDenNo = 0 Then lngDenNo = FETCHCLS.GetDenNo(Me.DenTab.SelectedIndex)
                    ' D10 pads the number to ten digits, so 123 is shown as 0000000123.
                    Me.txtDenNo.Text = String.Format("{0:D10}", lngDenNo)

                    ' Focus goes to the partner code when clrSw is True or no partner code is
                    ' entered. Otherwise txtTrCode keeps its value and focus goes to the first
                    ' detail row of the active tab.
                    If clrSw = True Or Me.txtTrCode.Text = vbNullString Then
                        Me.txtTrCode.Focus()
                    ElseIf Me.DenTab.SelectedIndex = 0 Then
                        Me.uriPage.Controls("uriSyCode1").Focus()

                    ElseIf Me.DenTab.SelectedIndex = 1 Then
                        Me.nyuPage.Controls("nyuBikoh1").Focus()

                    ElseIf Me.DenTab.SelectedIndex = 2 Then
                        Me.shiPage.Controls("shiSyCode1").Focus()
                    Else
                        Me.harPage.Controls("harBikoh1").Focus()
                    End If
                Else
                    Call COMMONMDL.errProc("frmInpDen-clrProc", "セーブデータクリアに失敗しました")
                End If
            Else
                COMMONMDL.errProc("frmInpDen-clrProc", "伝票クリアに失敗しました")
            End If

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Repaints every detail box on all four tabs, whichever tab is selected. Editable boxes become
    ''' White, while uriZei, uriTana, shiZei and shiTana become Control color, as do shiBikoh, the
    ''' six total boxes and the six bill boxes. Unlike gyoColorDefult, it does not touch the
    ''' row-number labels.
    ''' </summary>
    Private Sub intColor()
        '['=================================================
        '   機能:伝票入力Backcolor処理
        '   戻り値:  無し
        ']'=================================================
        Dim i As Integer = 0
        Dim colCtl1() As String = New String() {"uriSyCode", "uriSyName", "uriKikaku", "uriSu", "uriTan", "uriTanka", "uriGenka", "uriKin", "uriZei", "uriTana"}
        Dim colCtl2() As String = New String() {"nyuBikoh", "nyuKin"}
        Dim colCtl3() As String = New String() {"shiSyCode", "shiSyName", "shiKikaku", "shiSu", "shiTan", "shiTanka", "shiKin", "shiZei", "shiTana"}
        Dim colCtl4() As String = New String() {"harBikoh", "harKin"}
        Dim strCtl As String = Nothing

        Try

            '売上
            For i = 1 To 10
                For Each strCtl In colCtl1
                    If strCtl = "uriZei" Or strCtl = "uriTana" Then
                        Me.uriPage.Controls(strCtl & i).BackColor = Color.FromKnownColor(KnownColor.Control)
                    Else
                        Me.uriPage.Controls(strCtl & i).BackColor = Color.FromKnownColor(KnownColor.White)
                    End If
                Next
            Next

            ' 入金
            For i = 1 To 8
                For Each strCtl In colCtl2
                    Me.nyuPage.Controls(strCtl & i).BackColor = Color.FromKnownColor(KnownColor.White)
                Next
            Next

            ' 仕入
            For i = 1 To 10
                For Each strCtl In colCtl3
                    If strCtl = "shiZei" Or strCtl = "shiTana" Then
                        Me.shiPage.Controls(strCtl & i).BackColor = Color.FromKnownColor(KnownColor.Control)
                    Else
                        Me.shiPage.Controls(strCtl & i).BackColor = Color.FromKnownColor(KnownColor.White)
                    End If
                Next
            Next

            '支払い
            For i = 1 To 8
                For Each strCtl In colCtl4
                    Me.harPage.Controls(strCtl & i).BackColor = Color.FromKnownColor(KnownColor.White)
                Next
            Next

            ' 取引先備考
            Me.shiBikoh.BackColor = Color.FromKnownColor(KnownColor.Control)

            '売上計に反映
            Me.uriSkei.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.uriZei.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.uriGkei.BackColor = Color.FromKnownColor(KnownColor.Control)
            '仕入計に反映
            Me.shiSkei.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.shiZei.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.shiGkei.BackColor = Color.FromKnownColor(KnownColor.Control)

            Me.nyuTgDate.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.nyuTgNo.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.nyuTgBkName.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.harTgDate.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.harTgNo.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.harTgBkName.BackColor = Color.FromKnownColor(KnownColor.Control)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Function denDate() As String
        '['=================================================
        '      機能：登録用の日付入力
        '      戻値：西暦の日付文字列
        '      備考：西暦変換
        ']'=================================================
        Dim strDate As String : strDate = Nothing
        Try
            ' Year, month and day come from the three combo texts joined by sMark, and the joined
            ' string goes through cnvSeireki before it is returned; nothing here checks that the
            ' combos form a valid date.
            strDate = Me.cmbNen.Text & sMark
            strDate = strDate & Me.cmbMonth.Text & sMark
            strDate = strDate & Me.cmbDay.Text
            strDate = cnvSeireki(strDate)
            denDate = strDate

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns what FETCHCLS.existCheck reports for an unfiltered select on BANK, so the answer is
    ''' about the table as a whole, not about any one bank.
    ''' </summary>
    Private Function bkExist() As Boolean
        '['=================================================
        '      機能：BANKマスタレコードの有無を返す
        '      訂正：(H.19,2,20)     引数を取らない
        '      戻値：True / False
        '      備考：BANKマスタチェック「True：あり」「False：なし」
        ']'=================================================
        Dim blnRet As Boolean
        Dim sql As String : sql = Nothing
        Try
            sql = "select * from BANK"
            blnRet = FETCHCLS.existCheck(sql)
            bkExist = blnRet

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Looks up the current slip in FS50 by tab and slip number. FS50010 is compared with the tab
    ''' index plus one as a quoted value, and FS50050 with the number in txtDenNo. Example: on tab 2
    ''' with txtDenNo 0000000123, the query filters FS50010 = '3' and FS50050 = 123.
    ''' </summary>
    Private Function TranExist() As Boolean
        '['=================================================
        '      機能：伝票マスタの有無を返す。
        '      訂正：(H.19,2,20)     引数を省く：伝票番号・伝票タイプは取引な
        '      戻値：True    : あり
        '　　　 False   : なし
        '      備考：FS50　伝票マスタチェック「True：あり」「False：なし」
        ']'=================================================
        Dim sql As String : sql = Nothing
        Try
            '検索用のSELECT文の作成　伝票番号が一致
            sql = "select * from FS50 where FS50010 = '" & Me.DenTab.SelectedIndex + 1 & "'"

            ' CLng drops the leading zeros. An empty or non-numeric txtDenNo makes CLng throw, and
            ' the Catch rethrows it.
            sql = sql & " and FS50050 = " & CLng(Me.txtDenNo.Text)


            Return FETCHCLS.existCheck(sql)

        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Sub 検索フォームDispose()
        '['=================================================
        '   機能:伝票検索が表示されている場合、閉じる
        '   戻り値:無し
        ']'=================================================
        Try
            ' frmDenSearch is disposed only while it is visible; a hidden one is left as it is.
            If frmDenSearch.Visible Then frmDenSearch.Dispose()

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Empties only the partner code and name boxes, leaving the address, closing-day and other
    ''' header boxes that headerClr also clears. Unlike the other methods here it does not rethrow:
    ''' an exception is passed with its full text to COMMONMDL.errProc, and the caller carries on.
    ''' </summary>
    Private Sub 取引先Clear()
        '['=================================================
        '機能:  取引先略称コード・取引先名称をクリア
        '
        ']'=================================================
        Try
            Me.txtTrCode.Text = Nothing
            Me.txtTrName.Text = Nothing
        Catch ex As Exception
            Call COMMONMDL.errProc("frmInpDen-取引先Clear", ex.ToString)
        End Try
    End Sub
#End Region


End Class
