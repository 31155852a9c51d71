' Redisplays a saved slip on the entry form, derives the first and last day of a month from a date
' string, and starts slip printing. afterDataSaveDisp clears the form, fills the date combos and
' the trading-partner header, then uses intdenSw to choose one of four tab pages and fill it from
' the detail records. It also writes the Save* arrays and SaveDenDate, which the form keeps as
' shared state. With Option Strict Off, each detail record is read through late binding by field
' name.
Option Strict Off
Option Explicit On

Imports FBR
Partial Public Class frmInpDen
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each step runs only if the previous one succeeded; a failed step goes to errProc, and the
    ''' rest is skipped. The function still reaches Return True unless an exception escapes, and any
    ''' exception is rethrown unchanged. intdenSw selects the page: 0 is sales (uri), 1 is nyu, 2 is
    ''' purchase (shi), and any other value is har.
    ''' </summary>
    Private Function afterDataSaveDisp(ByRef hdTyP As FETCHCLS.hedType, ByRef FS41Array As ArrayList, ByRef FS50ArrayList As ArrayList, ByVal intdenSw As Integer) As Boolean
        Dim ii As Integer = 0
        Dim intJyuTyo As String = Nothing
        Try
            '//入力ﾌｫｰﾑｸﾘｱ
            If clrSaveData() Then
                '//伝票日付
                If setNen(cmbNen, hdTyP.typeDate, True, False) Then
                    If setMdate(cmbMonth, hdTyP.typeDate, True) Then
                        If setDay(cmbDay, hdTyP.typeDate) Then
                            ' The slip number that follows is zero-padded to ten digits, so 123
                            ' shows as 0000000123.
                            SaveDenDate(1) = hdTyP.typeDate
                            '//伝票№
                            txtDenNo.Text = String.Format("{0:D10}", hdTyP.typeDenNo)
                            '//取引先コード
                            txtTrCode.Text = hdTyP.typeToriNo
                            '//取引先名
                            txtTrName.Text = hdTyP.typeToriName
                            '//住所
                            intJyuTyo = hdTyP.typeToriJyu1 & hdTyP.typeToriJyu2
                            ' The two address parts are joined with no separator before tkAdrEdit
                            ' receives them.
                            tkAdrEdit(intJyuTyo)
                            '//締め日
                            txtTrShime.Text = shimeChar(hdTyP.typeToriShime)
                            '//集計
                            txtTrYaku.Text = strYaku((hdTyP.typeToriKaisyu))
                            '//税
                            txtTrZei.Text = zeiName((hdTyP.typeToriZei), False)
                            ' Only 0 and 1 set the staff combo from FS41Array (negative values
                            ' also pass this test). Other values disable the combo instead.
                            If intdenSw <= 1 Then
                                '//担当者
                                If Not tanSet(cmbTanto, FS41Array, hdTyP.typeTanCode) Then
                                    errProc("frmInpDen-afterDataSaveDisp", "担当者設定に失敗しました")
                                End If
                            Else
                                cmbTanto.Enabled = False
                            End If

                            ' The category group is filled only for the sales and purchase pages;
                            ' for every other value it is disabled.
                            If intdenSw = 0 Or intdenSw = 2 Then
                                '//区分
                                trKubSet(hdTyP.typeKub)
                            Else
                                kubGp.Enabled = False
                            End If

                            If intdenSw = 0 Then
                                ' Record ii fills the controls numbered ii+1, so record 0 fills
                                ' uriSyCode1. A record with an empty FS50010R, or whose code is
                                ' "zeicode", is skipped. Its row stays as clrSaveData left it, and
                                ' its Save* slots are not written, so the rows after it keep their
                                ' positions and gaps remain.
                                For ii = 0 To FS50ArrayList.Count - 1
                                    With uriPage
                                        '//品名
                                        If FS50ArrayList(ii).FS50010R <> Nothing And FS50ArrayList(ii).FS50120R <> "zeicode" Then
                                            '//商品ｺｰﾄﾞ
                                            .Controls(("uriSyCode" & ii + 1)).Text = FS50ArrayList(ii).FS50120R
                                            '//品名
                                            .Controls(("uriSyName" & ii + 1)).Text = FS50ArrayList(ii).FS50140R
                                            '//規格
                                            .Controls(("uriKikaku" & ii + 1)).Text = FS50ArrayList(ii).FS50150R
                                            '// 数量
                                            .Controls(("uriSu" & ii + 1)).Text = Format(FS50ArrayList(ii).FS50180R, editSu(0))
                                            '// 担当者
                                            .Controls(("uriTan" & ii + 1)).Text = cvCharByte(FS50ArrayList(ii).FS50160R, 1, 6)
                                            '// 単価
                                            .Controls(("uriTanka" & ii + 1)).Text = Format(FS50ArrayList(ii).FS50190R, "#####0.00")
                                            '// 原価
                                            .Controls(("uriGenka" & ii + 1)).Text = Format(FS50ArrayList(ii).FS50210R, "#####0.00")
                                            '// 金額
                                            .Controls(("uriKin" & ii + 1)).Text = Format(FS50ArrayList(ii).FS50200R, "###,##0")
                                            '// 税区分
                                            .Controls(("uriZei" & ii + 1)).Text = Strings.Left(SyzeiName(FS50ArrayList(ii).FS50170R), 1)
                                            '//棚ｽｸﾛｰﾙ
                                            .Controls(("uriTana" & ii + 1)).Text = cvCharByte(FS50ArrayList(ii).FS50110R, 1, 6)
                                            ' The first index of the Save* arrays is 0 for sales
                                            ' (1 is used for purchase below), and the second is
                                            ' the row position ii.
                                            SaveSyCode(0, ii) = FS50ArrayList(ii).FS50120R
                                            SaveSu(0, ii) = FS50ArrayList(ii).FS50180R   '//数量
                                            SaveTanka(0, ii) = FS50ArrayList(ii).FS50190R '/単価
                                            SaveKin(0, ii) = FS50ArrayList(ii).FS50200R '//金額
                                        End If
                                    End With
                                Next

                                ' The rounding settings for tax and amount come from the header,
                                ' not from the detail records.
                                txt売上税端数.Text = hdTyP.type税端数
                                txt売上金額端数.Text = hdTyP.type金額端数

                                ' totalCmp receives the active tab index and the slip date. The
                                ' rate label is shown only when the tax type reads "伝票". For
                                ' example, a rate of 0.1 gives "(税率;10.00%) " followed by the
                                ' rounding name.
                                If totalCmp(DenTab.SelectedIndex, denDate()) Then
                                    If txtTrZei.Text = "伝票" Then
                                        txt売上税率.Text = "(税率;" & Format(syouhiZei(denDate(), False) * 100, "###0.00") & "%) " & 取引先税端数処理(hdTyP.type税端数)
                                    Else
                                        txt売上税率.Text = vbNullString
                                    End If
                                    ' The memo comes from the first record, so at least one detail
                                    ' record is needed here, or the access fails and the exception
                                    ' is rethrown.
                                    uriPage.Controls("uriBikoh").Text = FS50ArrayList(0).FS50230R
                                    ' Focus moves to the first product-code row so that editing
                                    ' can continue.
                                    uriPage.Controls("uriSyCode" & 1).Select() '品名
                                Else
                                    errProc("frmInpDen-afterDataSaveDisp", "合計表示に失敗しました")
                                End If
                            ElseIf intdenSw = 1 Then
                                ' On this page, controls are chosen by the record's line number
                                ' FS50020R, not by list position. For example, "3" fills nyuBikoh3
                                ' and nyuKin3. Only line "5" also fills the bill fields: date
                                ' FS50240R, number FS50120R and branch name FS50140R.
                                For ii = 0 To FS50ArrayList.Count - 1
                                    If FS50ArrayList(ii).FS50010R <> Nothing Then
                                        '//摘要欄データを表示
                                        nyuPage.Controls("nyuBikoh" & FS50ArrayList(ii).FS50020R).Text = FS50ArrayList(ii).FS50230R
                                        nyuPage.Controls("nyuKin" & FS50ArrayList(ii).FS50020R).Text = Format(FS50ArrayList(ii).FS50200R, "###,##0")
                                        If FS50ArrayList(ii).FS50020R = "5" Then
                                            nyuGp.Controls("nyuTgDate").Text = FS50ArrayList(ii).FS50240R
                                            nyuGp.Controls("nyuTgNo").Text = FS50ArrayList(ii).FS50120R
                                            nyuGp.Controls("nyuTgBkName").Text = FS50ArrayList(ii).FS50140R       '//部課名
                                        End If
                                    End If
                                Next
                            ElseIf intdenSw = 2 Then
                                ' Same mapping as the sales page, with index 1 in the Save* arrays
                                ' and no cost column.
                                For ii = 0 To FS50ArrayList.Count - 1
                                    '//品名
                                    With shiPage
                                        If FS50ArrayList(ii).FS50010R <> Nothing And FS50ArrayList(ii).FS50120R <> "zeicode" Then
                                            '//商品ｺｰﾄﾞ
                                            .Controls(("shiSyCode" & ii + 1)).Text = FS50ArrayList(ii).FS50120R
                                            '//品名
                                            .Controls(("shiSyName" & ii + 1)).Text = FS50ArrayList(ii).FS50140R
                                            '//規格
                                            .Controls(("shiKikaku" & ii + 1)).Text = FS50ArrayList(ii).FS50150R
                                            '//数量
                                            .Controls(("shiSu" & ii + 1)).Text = Format(FS50ArrayList(ii).FS50180R, editSu(0))
                                            '//担当者
                                            .Controls(("shiTan" & ii + 1)).Text = cvCharByte(FS50ArrayList(ii).FS50160R, 1, 6)
                                            '//単価
                                            .Controls(("shiTanka" & ii + 1)).Text = Format(FS50ArrayList(ii).FS50190R, "#####0.00")
                                            '//金額
                                            .Controls(("shiKin" & ii + 1)).Text = Format(FS50ArrayList(ii).FS50200R, "###,##0")
                                            '//税区分
                                            .Controls(("shiZei" & ii + 1)).Text = Strings.Left(SyzeiName(FS50ArrayList(ii).FS50170R), 1)
                                            '//棚ｽｸﾛｰﾙ
                                            .Controls(("shiTana" & ii + 1)).Text = cvCharByte(FS50ArrayList(ii).FS50110R, 1, 6)
                                            SaveSyCode(1, ii) = FS50ArrayList(ii).FS50120R    '//商品ｺｰﾄﾞ
                                            SaveSu(1, ii) = FS50ArrayList(ii).FS50180R   '//数量
                                            SaveTanka(1, ii) = FS50ArrayList(ii).FS50190R '/単価
                                            SaveKin(1, ii) = FS50ArrayList(ii).FS50200R '//金額
                                        End If
                                    End With
                                Next
                                txt仕入税端数.Text = hdTyP.type税端数
                                txt仕入金額端数.Text = hdTyP.type金額端数

                                ' Same total and rate-label logic as the sales page, reported
                                ' under a different error label.
                                If totalCmp(DenTab.SelectedIndex, denDate()) Then
                                    If txtTrZei.Text = "伝票" Then
                                        txt仕入税率.Text = "(税率;" & Format(syouhiZei(denDate(), False) * 100, "###0.00") & "%) " & 取引先税端数処理(hdTyP.type税端数)
                                    Else
                                        txt仕入税率.Text = vbNullString
                                    End If
                                    shiPage.Controls("shiBikoh").Text = FS50ArrayList(0).FS50230R
                                    shiPage.Controls("shiSyCode" & 1).Select() '品名
                                Else
                                    errProc("frmInpDen-DispSub", "合計表示に失敗しました")
                                End If
                            Else
                                ' Same line-number mapping as the nyu page, applied to the har
                                ' controls.
                                For ii = 0 To FS50ArrayList.Count - 1
                                    If FS50ArrayList(ii).FS50010R <> Nothing Then
                                        '//摘要欄データを表示
                                        harPage.Controls("harBikoh" & FS50ArrayList(ii).FS50020R).Text = FS50ArrayList(ii).FS50230R
                                        harPage.Controls("harKin" & FS50ArrayList(ii).FS50020R).Text = Format(FS50ArrayList(ii).FS50200R, "###,##0")
                                        If FS50ArrayList(ii).FS50020R = "5" Then
                                            harGp.Controls("harTgDate").Text = FS50ArrayList(ii).FS50240R
                                            harGp.Controls("harTgNo").Text = FS50ArrayList(ii).FS50120R
                                            harGp.Controls("harTgBkName").Text = FS50ArrayList(ii).FS50140R       '//部課名
                                        End If
                                    End If
                                Next
                            End If
                        Else
                            ' setDay failed; all three date steps report the same message, so only
                            ' the call order tells them apart.
                            errProc("frmInpDen-afterDataSaveDisp", "伝票日付表示に失敗しました")
                        End If
                    Else
                        ' setMdate failed.
                        errProc("frmInpDen-afterDataSaveDisp", "伝票日付表示に失敗しました")
                    End If
                Else
                    ' setNen failed.
                    errProc("frmInpDen-afterDataSaveDisp", "伝票日付表示に失敗しました")
                End If
            Else
                ' clrSaveData failed, so none of the fields were touched.
                errProc("frmInpDen-afterDataSaveDisp", "ﾒﾓﾘｰｸﾘｱに失敗しました。")
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits inpDate on sMark and uses the first two parts as year and month to build the month's
    ''' first and last day. The results are appended to ftoDay's current values, so the caller must
    ''' pass empty fields. Fewer than two parts, or a month outside 1–12, raises an exception that
    ''' is rethrown.
    ''' </summary>
    Private Function searchDate(ByVal inpDate As String, ByRef ftoDay As fromToDate) As Boolean
        Dim strMonth() As String = New String() {}
        Dim strTukihi() As String = New String() {}
        Try
            ' Day counts per month, indexed from 0 for January. February is always 29, whatever
            ' the year.
            ReDim strMonth(11)
            strMonth(0) = "31"
            strMonth(1) = "29"
            strMonth(2) = "31"
            strMonth(3) = "30"
            strMonth(4) = "31"
            strMonth(5) = "30"
            strMonth(6) = "31"
            strMonth(7) = "31"
            strMonth(8) = "30"
            strMonth(9) = "31"
            strMonth(10) = "30"
            strMonth(11) = "31"
            ' Keeps a reference to the day table before strMonth is reused for the split result.
            strTukihi = strMonth
            strMonth = Split(inpDate, sMark)
            '//年月1日から末までの期間
            ftoDay.startDay = ftoDay.startDay & strMonth(0) & sMark
            ftoDay.startDay = ftoDay.startDay & strMonth(1) & sMark
            ftoDay.startDay = ftoDay.startDay & "01"
            '//末日の処理
            ftoDay.endDay = ftoDay.endDay & strMonth(0) & sMark
            ftoDay.endDay = ftoDay.endDay & strMonth(1) & sMark
            ' The month part is converted as written: "02" gives index 1, so the end date ends in
            ' "29".
            ftoDay.endDay = ftoDay.endDay & strTukihi(CInt(strMonth(1)) - 1)
            '//	頭日付の西暦変換
            ftoDay.startDay = cnvSeireki(ftoDay.startDay)
            ' Conversion runs only after both strings are complete, so each one contains year,
            ' month and day.
            ftoDay.endDay = cnvSeireki(ftoDay.endDay)
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The Static flag lives as long as the form instance. After the user answers Yes once, later
    ''' calls print with no confirmation, because nothing here resets the flag. With the print box
    ''' unchecked, or on No, the function returns True without printing. Otherwise it returns the
    ''' result of denPrintProc.
    ''' </summary>
    Private Function prtMain() As Boolean
        '//印刷プレビュー状態
        Static blnPrint As Boolean

        Dim intMsg As String = Nothing
        Dim clsNohin As clsNohinPrint
        Try
            If chkPrint.Checked Then
                '//最初の１件目のみ確認メッセージを表示
                If Not blnPrint Then
                    ' The MsgBox result is stored in a String (allowed under Option Strict Off)
                    ' and compared with vbNo.
                    intMsg = MsgBox("印刷を開始します、よろしいですか", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "売上伝票")
                    If intMsg = vbNo Then Return True
                    blnPrint = True '//確認メッセージ表示後処理中フラグをON
                End If
            Else
                Return True
            End If

            clsNohin = New clsNohinPrint
            With clsNohin
                ' The zero-padded slip number converts back, so "0000000123" gives 123. Text that
                ' is not a number throws, and the exception is rethrown.
                .prtDenNo = CLng(txtDenNo.Text)
                .blnJyuryo = chkJyuryo.Checked
                .blnPreview = chkPreview.Checked
                '//印刷処理
                prtMain = .denPrintProc()

            End With
            ' The print object is released only when denPrintProc returns normally; an exception
            ' skips this call.
            UnSetClass(clsNohin)
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
