Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

    '画面の初期表示
    Private Function DispSub(ByRef hdTyP As FETCHCLS.hedType,
                             ByRef FS41Array As ArrayList,
                             ByRef FS50ArrayList As ArrayList,
                             ByVal intdenSw As Integer) As Boolean
        ' i is reused as the row index by every branch's loop, and Adr only carries the joined
        ' address on to tkAdrEdit.
        Dim i As Integer = 0
        Dim Adr As String = Nothing

        Try
            ' The saved line data is cleared before anything is filled, so rows left from a
            ' previously shown slip cannot remain in the Save arrays.
            If Not clrSaveData() Then
                ' Every early failure reports through errProc and then returns True, the same
                ' value the normal end returns, and skips the rest of the display.
                errProc("frmInpDen-DispSub", "ﾒﾓﾘｰｸﾘｱに失敗しました。")
                Return True
            End If
            '伝票日付表示
            If Not setNen(cmbNen, hdTyP.typeDate, True, False) Then
                '西暦年月日設定
                errProc("frmInpDen-DispSub", "伝票日付表示に失敗しました")
                Return True
            End If

            ' Month and day are set from the same typeDate as the year; a failure at any of the
            ' three steps returns before SaveDenDate is set.
            If Not setMdate(cmbMonth, hdTyP.typeDate, True) Then
                '2010/10/05 追加:伝票の日付表示を元に戻す
                errProc("frmInpDen-DispSub", "伝票日付表示に失敗しました")
                Return True
            End If

            If Not setDay(cmbDay, hdTyP.typeDate) Then
                '日の表示
                errProc("frmInpDen-DispSub", "伝票日付表示に失敗しました")
                Return True

            End If

            '印刷設定用
            SaveDenDate(1) = hdTyP.typeDate

            '伝票Ｎｏ、取引先コードを表示
            txtDenNo.Text = String.Format("{0:D10}", hdTyP.typeDenNo)
            '伝票番号の取得、表示
            txtTrCode.Text = hdTyP.typeToriNo 'TORINOを表示
            txtTrName.Text = hdTyP.typeToriName
            ' The two address parts are joined with no separator before tkAdrEdit receives them.
            Adr = hdTyP.typeToriJyu1 & hdTyP.typeToriJyu2
            '郵便番号設定要のサブルーチン（項目を増やしました）
            tkAdrEdit(Adr)
            txtTrShime.Text = shimeChar(hdTyP.typeToriShime)
            txtTrYaku.Text = strYaku(hdTyP.typeToriKaisyu)
            ' The text zeiName returns here is compared with "伝票" later, and that test decides
            ' whether the tax-rate label is filled.
            txtTrZei.Text = zeiName(hdTyP.typeToriZei, False)

            '担当者
            If intdenSw <= 1 Then
                ' intdenSw 0 and 1, and any negative value, reach this branch. A failed staff
                ' setup is only reported: unlike the date steps it does not return, so the rest of
                ' the slip is still shown.
                If Not tanSet(cmbTanto, FS41Array, hdTyP.typeTanCode) Then
                    errProc("frmInpDen-DispSub", "担当者設定に失敗しました")
                End If
            Else
                '検索伝票の時は修正不可にする。
                cmbTanto.Enabled = False
            End If

            '取引区分(データを表示して設定) 取引区分1~3
            If intdenSw = 0 Or intdenSw = 2 Then
                ' Only intdenSw 0 and 2 show the trade category; every other value disables kubGp
                ' instead.
                trKubSet(hdTyP.typeKub)
            Else
                kubGp.Enabled = False
            End If

            '売上伝票のみ出荷と請求を1つにまとめて処理
            If intdenSw = 0 Then
                '3頁がある・・・1~15行(全頁配列をクリアし１頁から表示)
                For i = 0 To FS50ArrayList.Count - 1
                    With Me.uriPage
                        ' Row i goes to the controls with suffix i+1, so a skipped "zeicode" row
                        ' leaves its numbered controls blank and no later row moves up. The list
                        ' must not hold more rows than the page has numbered controls, because
                        ' Controls(name) gives Nothing for a missing name and setting .Text on it
                        ' throws.
                        If FS50ArrayList(i).FS50010R <> Nothing And _
                           FS50ArrayList(i).FS50120R <> "zeicode" Then
                            ' VB compares a late-bound value with Nothing by treating Nothing as
                            ' an empty string or zero, so rows whose FS50010R is empty or zero are
                            ' skipped too. And evaluates both tests, so FS50120R is read even for
                            ' rows with no FS50010R.
                            .Controls("uriSyCode" & CStr(i + 1)).Text = CStr(FS50ArrayList(i).FS50120R)
                            .Controls("uriSyName" & CStr(i + 1)).Text = CStr(FS50ArrayList(i).FS50140R)
                            .Controls("uriKikaku" & CStr(i + 1)).Text = CStr(FS50ArrayList(i).FS50150R)
                            ' 2010/10/22 数量端数処理追加:ValidatingのSuFormatの処理を取り込み
                            .Controls("uriSu" & CStr(i + 1)).Text = CStr(VB.Format(FS50ArrayList(i).FS50180R, editSu(0)))
                            .Controls("uriTan" & CStr(i + 1)).Text = cvCharByte(CStr(FS50ArrayList(i).FS50160R), 1, 6)
                            ' Unit price and cost show two decimals (5 becomes "5.00"). The amount
                            ' gets thousands separators with no decimals (1234567 becomes
                            ' "1,234,567").
                            .Controls("uriTanka" & CStr(i + 1)).Text = CStr(VB.Format(FS50ArrayList(i).FS50190R, "#####0.00"))
                            .Controls("uriGenka" & CStr(i + 1)).Text = CStr(VB.Format(FS50ArrayList(i).FS50210R, "#####0.00"))
                            .Controls("uriKin" & CStr(i + 1)).Text = CStr(VB.Format(FS50ArrayList(i).FS50200R, "###,##0"))
                            ' Left keeps only the first character of the name SyzeiName returns,
                            ' or gives an empty string if that name is empty.
                            .Controls("uriZei" & CStr(i + 1)).Text = VB.Left(SyzeiName(CStr(FS50ArrayList(i).FS50170R)), 1) '新消費税
                            .Controls("uriTana" & CStr(i + 1)).Text = cvCharByte(CStr(FS50ArrayList(i).FS50110R), 1, 6)

                            'ここでセーブデータに戻す（）
                            SaveSyCode(0, i) = CStr(FS50ArrayList(i).FS50120R) '商品
                            ' The first index of the Save arrays is 0 for this page and 1 for the
                            ' shi page, and the second index is the list position. Slots of
                            ' skipped rows therefore keep what clrSaveData left in them.
                            SaveSu(0, i) = FS50ArrayList(i).FS50180R '数量
                            ' 2010/10/22 追記:SsnbuFunctionの処理を取り込み
                            SaveTanka(0, i) = FS50ArrayList(i).FS50190R '単価
                            SaveKin(0, i) = FS50ArrayList(i).FS50200R '金額
                        End If
                    End With
                Next i

                '2010/10/04 伝票に端数を表示
                txt売上税端数.Text = hdTyP.type税端数
                '2010/10/22 追記:売上用ラベルを作り分ける
                txt売上金額端数.Text = hdTyP.type金額端数

                ' 合計を表示
                If totalCmp(DenTab.SelectedIndex, denDate()) Then
                    '(税率追加) 合計の表示を分ける
                    If txtTrZei.Text = "伝票" Then
                        ' Example: if syouhiZei returns 0.1, the label starts with "(税率;10.00%) "
                        ' and the text from 取引先税端数処理 follows it. Any other zeiName result clears
                        ' the label.
                        txt売上税率.Text = "(税率;" & VB.Format(syouhiZei(denDate(), False) * 100, "###0.00") & "%) " & 取引先税端数処理(hdTyP.type税端数)
                    Else
                        txt売上税率.Text = Nothing
                    End If
                    ' The remark always comes from the first list entry, so an empty list throws
                    ' here and the exception goes to the caller.
                    uriPage.Controls("uriBikoh").Text = CStr(FS50ArrayList(0).FS50230R)
                    ' Focus moves to the first product code only when the totals succeed.
                    uriPage.Controls("uriSyCode" & CStr(1)).Select()
                Else
                    ' On a totals failure the remark is not filled and focus is not moved, yet the
                    ' function still goes on to return True.
                    errProc("frmInpDen-DispSub", "合計表示に失敗しました")
                End If

            ElseIf intdenSw = 1 Then
                With Me.nyuPage
                    For i = 0 To FS50ArrayList.Count - 1
                        ' Unlike the uri and shi pages, this test has no "zeicode" exclusion and
                        ' writes nothing to the Save arrays. It also fills no totals or remark, so
                        ' an empty list simply shows nothing. Two rows with the same FS50020R
                        ' write the same controls, and the later row wins.
                        If FS50ArrayList(i).FS50010R <> Nothing Then
                            ' On this page the control suffix comes from FS50020R, not the list
                            ' position, so each row fills the fixed slot its code names.
                            .Controls("nyuBikoh" & FS50ArrayList(i).FS50020R).Text = FS50ArrayList(i).FS50230R
                            .Controls("nyuKin" & FS50ArrayList(i).FS50020R).Text = VB.Format(FS50ArrayList(i).FS50200R, "###,##0")
                            '2010/10/15 支払予定日、通知番号、通知金融機関の表示を追加
                            If FS50ArrayList(i).FS50020R = "5" Then
                                ' These three fields are looked up in nyuGp rather than on
                                ' nyuPage, and only a row whose FS50020R is "5" fills them.
                                nyuGp.Controls("nyuTgDate").Text = CStr(FS50ArrayList(i).FS50240R)
                                nyuGp.Controls("nyuTgNo").Text = CStr(FS50ArrayList(i).FS50120R)
                                nyuGp.Controls("nyuTgBkName").Text = CStr(FS50ArrayList(i).FS50140R)

                            End If
                        End If
                    Next
                End With

            ElseIf intdenSw = 2 Then
                ' Same flow as the uri page, with index 1 in the Save arrays and no cost column.
                For i = 0 To FS50ArrayList.Count - 1
                    With Me.shiPage
                        If FS50ArrayList(i).FS50010R <> Nothing And _
                           FS50ArrayList(i).FS50120R <> "zeicode" Then
                            .Controls("shiSyCode" & CStr(i + 1)).Text = CStr(FS50ArrayList(i).FS50120R)
                            .Controls("shiSyName" & CStr(i + 1)).Text = CStr(FS50ArrayList(i).FS50140R)
                            .Controls("shiKikaku" & CStr(i + 1)).Text = CStr(FS50ArrayList(i).FS50150R)
                            ' 2010/10/22 数量端数処理追加:ValidatingのSuFormatの処理を取り込み
                            .Controls("shiSu" & CStr(i + 1)).Text = CStr(VB.Format(FS50ArrayList(i).FS50180R, editSu(0)))
                            .Controls("shiTan" & CStr(i + 1)).Text = cvCharByte(CStr(FS50ArrayList(i).FS50160R), 1, 6)
                            .Controls("shiTanka" & CStr(i + 1)).Text = CStr(VB.Format(FS50ArrayList(i).FS50190R, "#####0.00"))
                            .Controls("shiKin" & CStr(i + 1)).Text = CStr(VB.Format(FS50ArrayList(i).FS50200R, "###,##0"))
                            .Controls("shiZei" & CStr(i + 1)).Text = VB.Left(SyzeiName(CStr(FS50ArrayList(i).FS50170R)), 1) '新消費税
                            .Controls("shiTana" & CStr(i + 1)).Text = cvCharByte(CStr(FS50ArrayList(i).FS50110R), 1, 6)

                            'ここでセーブデータに戻す（）
                            SaveSyCode(1, i) = CStr(FS50ArrayList(i).FS50120R) '商品
                            SaveSu(1, i) = FS50ArrayList(i).FS50180R '数量
                            ' 2010/10/22 追記:SsnbuFunctionの処理を取り込み
                            SaveTanka(1, i) = FS50ArrayList(i).FS50190R '単価
                            SaveKin(1, i) = FS50ArrayList(i).FS50200R '金額
                        End If
                    End With
                Next i
                '2010/10/04 伝票に端数を表示
                txt仕入税端数.Text = hdTyP.type税端数
                txt仕入金額端数.Text = hdTyP.type金額端数

                If totalCmp(DenTab.SelectedIndex, denDate()) Then
                    '(税率)
                    If txtTrZei.Text = "伝票" Then
                        txt仕入税率.Text = "(税率;" & VB.Format(syouhiZei(denDate(), False) * 100, "###0.00") & "%) " & 取引先税端数処理(hdTyP.type税端数)
                    Else
                        txt仕入税率.Text = Nothing
                    End If
                    ' As on the uri page, an empty list throws here and the exception reaches the
                    ' caller.
                    shiPage.Controls("shiBikoh").Text = CStr(FS50ArrayList(0).FS50230R)
                    shiPage.Controls("shiSyCode" & CStr(1)).Select()

                Else
                    errProc("frmInpDen-DispSub", "合計表示に失敗しました")
                End If
            Else
                ' 出荷指示伝票
                For i = 0 To FS50ArrayList.Count - 1
                    With Me.harPage
                        If FS50ArrayList(i).FS50010R <> Nothing Then
                            .Controls("harBikoh" & FS50ArrayList(i).FS50020R).Text = FS50ArrayList(i).FS50230R
                            .Controls("harKin" & FS50ArrayList(i).FS50020R).Text = VB.Format(FS50ArrayList(i).FS50200R, "###,##0")
                            '2010/10/12 発送伝票の通知番号等を追加
                            If FS50ArrayList(i).FS50020R = "5" Then
                                harGp.Controls("harTgDate").Text = CStr(FS50ArrayList(i).FS50240R)
                                harGp.Controls("harTgNo").Text = CStr(FS50ArrayList(i).FS50120R)
                                harGp.Controls("harTgBkName").Text = CStr(FS50ArrayList(i).FS50140R)
                            End If
                        End If
                    End With
                Next i
            End If

            ' Every branch reaches this line, including those whose totals failed.
            Return True
        Catch ex As Exception
            ' Throw rethrows and keeps the original stack trace.
            Throw
        End Try
    End Function

End Class
