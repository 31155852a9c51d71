' Validates and saves the customer or supplier master record shown on the form. The first selTab
' tab targets customer table FT10 and any other tab targets supplier table FS10. Input first
' passes dataCheck and, when FS50 holds the code, zeiInpCheck's tax class comparison. Then insSQL,
' updSQL or delSQL builds a literal SQL string, runs it through exeSQL and clears the form with
' initClr. After an update, inUpdate copies the edited values into an open frmInpDen showing the
' same trading partner, and updates and deletes reload the list through listDisp. Option Strict
' Off lets the late-bound row fields read in zeiInpCheck compile.
Option Strict Off
Option Explicit On

Partial Public Class frmMT10
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------
    '名称：    dataCheck
    '機能：    入力データチェック
    '
    '引数：    なし
    '戻り値：  String          空文字（正常）/ エラーメッセージ
    '-----------------------------------------------------------------------------------
    Private Function dataCheck() As String

        ' Stays empty unless a check fails, and only the first failing check sets it, because
        ' every test sits in one If/ElseIf chain.
        Dim outMsg As String                        'エラーメッセージ
        Dim FS41Index As Long                       '担当者リスト検索結果

        outMsg = vbNullString
        FS41Index = 0
        Try
            ' Index 0 validates the customer fields; any other index falls to the supplier branch,
            ' which has no staff check.
            If selTab.SelectedIndex = 0 Then                        '得意先
                If tkCode.Text = vbNullString Then
                    outMsg = "得意先コードが入力されていません"
                ElseIf cmbTanto.SelectedIndex = -1 Then
                    outMsg = "担当者が入力されていません"
                Else
                    '  担当者リストの存在チェック
                    FS41Index = FS41IndexArray.IndexOf(Trim(Microsoft.VisualBasic.Left(cmbTanto.Text, 3)))
                    ' The staff code is the first three characters of the combo text with spaces
                    ' trimmed, e.g. "05 " becomes "05"; IndexOf yields -1 when FS41IndexArray
                    ' holds no such code.
                    If FS41Index = -1 Then
                        outMsg = "担当者が未登録のコードが設定されています"
                    ElseIf tkName.Text = vbNullString Then
                        outMsg = "得意先名が入力されていません"
                    ElseIf tkFuri.Text = vbNullString Then
                        outMsg = "得意先フリガナが入力されていません"
                    ElseIf Not IsNumeric(txttkZan.Text) Then
                        outMsg = "期首残高は数値で入力して下さい"
                    End If
                End If
            Else                                                    '仕入先
                If shiCode.Text = vbNullString Then
                    outMsg = "仕入先コードが入力されていません"
                ElseIf shiName.Text = vbNullString Then
                    outMsg = "仕入先名が入力されていません"
                ElseIf shiFuri.Text = vbNullString Then
                    outMsg = "仕入先フリガナが入力されていません"
                ElseIf Not IsNumeric(txtshiZan.Text) Then
                    outMsg = "期首残高は数値で入力して下さい"
                End If
            End If
            ' An empty return means every check passed; any other value is the text of the first
            ' failed check.
            dataCheck = outMsg
        Catch ex As Exception
            ' The Try only rethrows, so exceptions from controls or the lookup reach the caller
            ' unchanged.
            Throw
        End Try
    End Function

    '-----------------------------------------------------------------------------------
    '名称：    zeiInpCheck
    '機能：    税区分の入力値とマスタの設定値の一致チェック
    '
    '引数：    なし
    '戻り値：  Boolean           True(一致) / False(不一致)
    '-----------------------------------------------------------------------------------
    Private Function zeiInpCheck() As Boolean

        Dim strSQL As String                'SQL
        Dim ft10Data As ArrayList
        Dim fs10Data As ArrayList
        Dim wkFS50020 As String

        strSQL = vbNullString
        ft10Data = New ArrayList
        fs10Data = New ArrayList
        wkFS50020 = vbNullString
        Try
            'FS50に対象コードが存在する場合のみチェックを行う
            If selTab.SelectedIndex = 0 Then            '得意先
                ' FS50 type '1' is paired with customer codes here and type '3' with supplier
                ' codes below; when no row pairs that type with the code, the tax class is not
                ' checked and True is returned.
                strSQL = "select * from FS50 where FS50010 = '1'"
                ' Quotes are doubled so a code such as A'1 stays inside the SQL literal; each
                ' typed text value in this file is escaped this way.
                strSQL = strSQL & " and FS50070 = '" & Trim(tkCode.Text).Replace("'", "''") & "'"
                If Not existCheck(strSQL) Then          '存在なし
                    Return True
                Else                                    '存在あり
                    strSQL = vbNullString
                    strSQL = "select * from FT10 where FT10010 = '" & Trim(tkCode.Text).Replace("'", "''") & "'"
                    ' When the fetch fails, errProc reports it and the function ends without a
                    ' Return, so it yields False, the Boolean default, the same result as a
                    ' mismatch.
                    If fetchFT10(strSQL, ft10Data) Then
                        ' Under Option Strict Off the ArrayList element is an Object, so FT10160R
                        ' is resolved at run time; only the first fetched row is read, and a
                        ' single stored space is replaced by FC00180Z.
                        If ft10Data(0).FT10160R = " " Then
                            wkFS50020 = FC00180Z
                        Else
                            wkFS50020 = ft10Data(0).FT10160R
                        End If
                        ' Both sides are reduced to the same kind of code before comparing, e.g.
                        ' stored "2" against combo "請求" gives "2" = "2" and passes, while stored "
                        ' " against "伝票" gives FC00180Z against "1".
                        If wkFS50020 <> cmbZeiSelectedVal(cmbtkZei.Text) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'fetchエラー処理
                        errProc("frmMT10-zeiInpCheck", "得意先取得に失敗しました")
                    End If
                End If
            Else                                        '仕入先
                ' Same flow as the customer branch, using FS50 type '3', table FS10 and the
                ' cmbshiZei combo.
                strSQL = "select * from FS50 where FS50010 = '3'"
                strSQL = strSQL & " and FS50070 = '" & Trim(shiCode.Text).Replace("'", "''") & "'"
                If Not existCheck(strSQL) Then          '存在なし
                    Return True
                Else                                    '存在あり
                    strSQL = vbNullString
                    strSQL = "select * from FS10 where FS10010 = '" & Trim(shiCode.Text).Replace("'", "''") & "'"
                    If fetchFS10(strSQL, fs10Data) Then
                        If fs10Data(0).FS10160R = " " Then
                            wkFS50020 = FC00180Z
                        Else
                            wkFS50020 = fs10Data(0).FS10160R
                        End If
                        If wkFS50020 <> cmbZeiSelectedVal(cmbshiZei.Text) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'fetchエラー処理
                        errProc("frmMT10-zeiInpCheck", "仕入先取得に失敗しました")
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    '-----------------------------------------------------------------------------------
    '名称：    cmbZeiSelectedVal
    '機能：    税区分コンボの表示文字から区分値を返す
    '
    '引数：    cmbText           コンボの表示文字
    '戻り値：  String            区分値
    '-----------------------------------------------------------------------------------
    Private Function cmbZeiSelectedVal(ByVal cmbText As String) As String

        Dim rtnVal As String
        rtnVal = vbNullString
        Try
            ' Only these three labels map to "1" to "3"; any other text, including "--" or an
            ' empty combo, maps to FC00180Z, the same fallback zeiInpCheck uses for a stored
            ' blank, so an unset combo matches an unset master value.
            If cmbText = "伝票" Then
                rtnVal = "1"
            ElseIf cmbText = "請求" Then
                rtnVal = "2"
            ElseIf cmbText = "非課税" Then
                rtnVal = "3"
            Else
                rtnVal = FC00180Z
            End If
            Return rtnVal
        Catch ex As Exception
            Throw
        End Try
    End Function

    '-----------------------------------------------------------------------------------
    '名称：    insSQL
    '機能：    登録処理
    '
    '引数：    なし
    '戻り値：  insSQL結果    Boolean
    '-----------------------------------------------------------------------------------
    Private Function insSQL() As Boolean

        Dim strSql As String                'SQL文

        strSql = vbNullString
        ' Starts as True and becomes False only when exeSQL fails; an initClr failure after a
        ' successful insert is reported through errProc but the function still returns True.
        insSQL = True
        Try
            If selTab.SelectedIndex = 0 Then    '得意先

                '得意先マスタ(FT10)への登録
                strSql = "insert into FT10(FT10010,FT10020,FT10030,FT10040,FT10050,FT10060,"
                strSql = strSql & "FT10070,FT10080,FT10090,FT10100,FT10110,FT10120,FT10130,FT10140,"
                strSql = strSql & "FT10150,FT10160,FT10170) values("
                strSql = strSql & "'" & tkCode.Text.Replace("'", "''") & "',"                      '得意先コード
                ' The staff code is cut from the combo text the same way dataCheck validates it,
                ' so the stored value is the one checked against FS41IndexArray.
                strSql = strSql & "'" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Left(cmbTanto.Text, 3)).Replace("'", "''") & "',"   '担当者コード
                ' Results of hSet, kSet, ySet and zSet go between quotes without quote doubling,
                ' unlike the free-text fields.
                strSql = strSql & "'" & hSet(cmbtkKh.Text) & "',"
                strSql = strSql & "'" & hSet(cmbtkZh.Text) & "',"
                ' FT10050 is written as "000" here and again on every update.
                strSql = strSql & "'" & "000" & "',"
                ' Free-text fields pass through spaceSet only on insert; updSQL writes the same
                ' fields without it.
                strSql = strSql & "'" & spaceSet(tkName.Text.Replace("'", "''")) & "',"            '得意先名
                ' StrConv turns hiragana in the reading into katakana after the quotes are
                ' doubled, and the doubled quote passes through the conversion unchanged.
                strSql = strSql & "'" & spaceSet(StrConv(tkFuri.Text.Replace("'", "''"), VbStrConv.Katakana)) & "',"                'フリガナ
                strSql = strSql & "'" & spaceSet(tkzipNo.Text.Replace("'", "''")) & "',"           '郵便番号
                strSql = strSql & "'" & spaceSet(tkAdr1.Text.Replace("'", "''")) & "',"            '住所1
                strSql = strSql & "'" & spaceSet(tkAdr2.Text.Replace("'", "''")) & "',"            '住所2
                strSql = strSql & "'" & spaceSet(tkTel.Text.Replace("'", "''")) & "',"             'TEL
                strSql = strSql & "'" & spaceSet(tkFax.Text.Replace("'", "''")) & "',"             'FAX
                strSql = strSql & "'" & spaceSet(tkMail.Text.Replace("'", "''")) & "',"            'MAIL
                strSql = strSql & "'" & kSet(cmbtkShime.Text) & "',"            '締日
                ' Payment sight and day are concatenated into the single column FT10150.
                strSql = strSql & "'" & ySet(cmbtkSight.Text) & kSet(cmbtkDay.Text) & "',"      '支払サイトと日
                strSql = strSql & "'" & zSet(cmbtkZei.Text) & "',"              '税区分
                ' The balance is appended without quotes and with its thousands separators
                ' removed, so this SQL is only valid because dataCheck has already required
                ' IsNumeric on the same text.
                strSql = strSql & txttkZan.Text.Replace(",", "") & ")"                          '期首残高

                '  登録処理
                If Not exeSQL(strSql, "FT10", FT10Array) Then
                    ' A failed exeSQL returns before initClr, so the form is not cleared and the
                    ' entered values stay on screen.
                    insSQL = False
                    Exit Function
                End If
            Else            '仕入先

                '仕入先マスタ(FS10)への登録
                strSql = "insert into FS10(FS10010,FS10020,FS10030,FS10040,FS10050,FS10060,"
                strSql = strSql & "FS10070,FS10080,FS10090,FS10100,FS10110,FS10120,FS10130,FS10140,"
                strSql = strSql & "FS10150,FS10160,FS10170) values("
                strSql = strSql & "'" & shiCode.Text.Replace("'", "''") & "',"                     '仕入先コード
                ' FS10020 is fixed to "000" because the supplier tab has no staff combo, while
                ' customers store the staff code in FT10020.
                strSql = strSql & "'" & "000" & "',"
                strSql = strSql & "'" & hSet(cmbshiKh.Text) & "',"
                strSql = strSql & "'" & hSet(cmbshiZh.Text) & "',"
                strSql = strSql & "'" & "000" & "',"
                strSql = strSql & "'" & spaceSet(shiName.Text.Replace("'", "''")) & "',"           '仕入先名
                strSql = strSql & "'" & spaceSet(StrConv(shiFuri.Text.Replace("'", "''"), VbStrConv.Katakana)) & "',"              'フリガナ
                strSql = strSql & "'" & spaceSet(shizipNo.Text.Replace("'", "''")) & "',"          '郵便番号
                strSql = strSql & "'" & spaceSet(shiAdr1.Text.Replace("'", "''")) & "',"           '住所1
                strSql = strSql & "'" & spaceSet(shiAdr2.Text.Replace("'", "''")) & "',"           '住所2
                strSql = strSql & "'" & spaceSet(shiTel.Text.Replace("'", "''")) & "',"            'TEL
                strSql = strSql & "'" & spaceSet(shiFax.Text.Replace("'", "''")) & "',"            'FAX
                strSql = strSql & "'" & spaceSet(shiMail.Text.Replace("'", "''")) & "',"           'MAIL
                strSql = strSql & "'" & kSet(cmbshiShime.Text) & "',"           '締日
                strSql = strSql & "'" & ySet(cmbshiSight.Text) & kSet(cmbshiDay.Text) & "',"    '支払サイトと日
                strSql = strSql & "'" & zSet(cmbshiZei.Text) & "',"             '税区分
                ' The balance goes in unquoted with separators removed, as in the customer branch,
                ' and relies on dataCheck's IsNumeric test.
                strSql = strSql & txtshiZan.Text.Replace(",", "") & ")"                         '期首残高

                '  登録処理
                If Not exeSQL(strSql, "FS10", FS10Array) Then
                    insSQL = False
                    Exit Function
                End If
            End If

            '  初期化処理
            If initClr() = False Then
                ' The form is cleared only after a successful insert; unlike updSQL and delSQL, no
                ' listDisp call follows.
                errProc("frmMT10-insSQL", "初期化に失敗しました。")
            End If
        Catch ex As Exception
            Throw
        End Try

    End Function

    '-----------------------------------------------------------------------------------
    '名称：    updSQL
    '機能：    更新処理
    '
    '引数：    なし
    '戻り値：  updSQL結果    Boolean
    '-----------------------------------------------------------------------------------
    Private Function updSQL() As Boolean

        ' Read only after exeSQL runs. Every Exit Function path returns the default False, so True
        ' is returned only when the save, inUpdate, initClr and listDisp all succeed.
        Dim result As Boolean
        Dim strSql As String        'SQL文
        Dim strTbl As String        'テーブル名

        strSql = vbNullString
        strTbl = vbNullString
        Try
            If selTab.SelectedIndex = 0 Then            '得意先
                '得意先マスタ(FT10)の更新
                strSql = "update FT10 set FT10020 = '" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Left(cmbTanto.Text, 3)).Replace("'", "''") & "',"
                ' The key FT10010 appears only in the where clause, so an update never changes the
                ' code itself, and a code with no row matches nothing.
                strSql = strSql & "FT10030 = '" & hSet(cmbtkKh.Text) & "',"
                strSql = strSql & "FT10040 = '" & hSet(cmbtkZh.Text) & "',"
                strSql = strSql & "FT10050 = '" & "000" & "',"
                strSql = strSql & "FT10060 = '" & tkName.Text.Replace("'", "''") & "',"                '得意先名
                strSql = strSql & "FT10070 = '" & StrConv(tkFuri.Text.Replace("'", "''"), VbStrConv.Katakana) & "',"                'フリガナ
                strSql = strSql & "FT10080 = '" & tkzipNo.Text.Replace("'", "''") & "',"             '郵便番号
                strSql = strSql & "FT10090 = '" & tkAdr1.Text.Replace("'", "''") & "',"               '住所1
                strSql = strSql & "FT10100 = '" & tkAdr2.Text.Replace("'", "''") & "',"                '住所2
                strSql = strSql & "FT10110 = '" & tkTel.Text.Replace("'", "''") & "',"                 'TEL
                strSql = strSql & "FT10120 = '" & tkFax.Text.Replace("'", "''") & "',"                 'FAX
                strSql = strSql & "FT10130 = '" & tkMail.Text.Replace("'", "''") & "',"             'MAIL
                strSql = strSql & "FT10140 = '" & kSet(cmbtkShime.Text) & "',"      '締日
                strSql = strSql & "FT10150 = '" & ySet(cmbtkSight.Text) & kSet(cmbtkDay.Text) & "',"   '支払サイトと日
                strSql = strSql & "FT10160 = '" & zSet(cmbtkZei.Text) & "',"        '税区分
                ' CLng converts the balance before it is embedded, so a fraction is rounded, e.g.
                ' 12.5 becomes 12 under banker's rounding, where insSQL embeds the typed text;
                ' text CLng cannot convert raises an exception that the Catch rethrows.
                strSql = strSql & "FT10170 = " & CLng(txttkZan.Text)                '期首残高
                strSql = strSql & " where FT10010 = '" & tkCode.Text.Replace("'", "''") & "'"          '得意先コード

                '  更新処理
                strTbl = "FT10"
                result = exeSQL(strSql, strTbl, FT10Array)
            Else            '仕入先

                '仕入先マスタ(FS10)の更新
                strSql = "update FS10 set FS10020 = '" & "000" & "',"
                ' As on insert, FS10020 and FS10050 are overwritten with "000" on every supplier
                ' update.
                strSql = strSql & "FS10030 = '" & hSet(cmbshiKh.Text) & "',"
                strSql = strSql & "FS10040 = '" & hSet(cmbshiZh.Text) & "',"
                strSql = strSql & "FS10050 = '" & "000" & "',"
                strSql = strSql & "FS10060 = '" & shiName.Text.Replace("'", "''") & "',"               '仕入先名
                strSql = strSql & "FS10070 = '" & StrConv(shiFuri.Text.Replace("'", "''"), VbStrConv.Katakana) & "',"            'フリガナ
                strSql = strSql & "FS10080 = '" & shizipNo.Text.Replace("'", "''") & "',"              '郵便番号
                strSql = strSql & "FS10090 = '" & shiAdr1.Text.Replace("'", "''") & "',"               '住所1
                strSql = strSql & "FS10100 = '" & shiAdr2.Text.Replace("'", "''") & "',"               '住所2
                strSql = strSql & "FS10110 = '" & shiTel.Text.Replace("'", "''") & "',"                'TEL
                strSql = strSql & "FS10120 = '" & shiFax.Text.Replace("'", "''") & "',"                'FAX
                strSql = strSql & "FS10130 = '" & shiMail.Text.Replace("'", "''") & "',"               'MAIL
                strSql = strSql & "FS10140 = '" & kSet(cmbshiShime.Text) & "',"     '締日
                strSql = strSql & "FS10150 = '" & ySet(cmbshiSight.Text) & kSet(cmbshiDay.Text) & "',"  '支払サイトと日
                strSql = strSql & "FS10160 = '" & zSet(cmbshiZei.Text) & "',"       '税区分
                strSql = strSql & "FS10170 = " & CLng(txtshiZan.Text)               '期首残高
                strSql = strSql & " where FS10010 = '" & shiCode.Text.Replace("'", "''") & "'"         '仕入先コード

                '  更新処理
                strTbl = "FS10"
                result = exeSQL(strSql, strTbl, FS10Array)
            End If

            ' Each failure branch below reports through errProc and exits, which returns the
            ' default False.
            If result Then
                '入力中の伝票が更新対象と同じ場合に再表示する
                If (inUpdate()) Then
                    '  初期化処理
                    If initClr() Then
                        '  再表示処理
                        If listDisp(False) = False Then
                            errProc("frmMT10-updSQL", "ﾃﾞｰﾀ再表示に失敗しました。")
                            Exit Function
                        Else                            '正常
                            Return True
                        End If
                    Else
                        errProc("frmMT10-udpSQL", "初期化に失敗しました。")
                        Exit Function
                    End If
                Else
                    ' Reached when inUpdate returns False, which happens only when its own code
                    ' throws.
                    errProc("frmMT10-updSQL", "伝票更新に失敗しました。")
                    Exit Function
                End If
            Else
                errProc("frmMT10-updSQL", "データ更新に失敗しました。")
                Exit Function
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function


    '-----------------------------------------------------------------------------------
    '名称：    inUpdate
    '機能：    入力中の伝票への再表示処理
    '
    '引数：    なし
    '戻り値：  Boolean
    '-----------------------------------------------------------------------------------
    Private Function inUpdate() As Boolean


        ' Built from the slip form's year, month and day combos joined by sMark, and passed to
        ' totalCmp together with the slip tab index.
        Dim wkDate As String

        wkDate = vbNullString
        Try
            ' Stays True unless an exception occurs, including when nothing is copied (no slip
            ' form, or a different partner code) and when totalCmp fails, which is only reported.
            inUpdate = True
            If frmInpDen IsNot Nothing Then
                ' Nothing is refreshed while the slip form has no trading-partner code.
                If frmInpDen.txtTrCode.Text <> vbNullString Then    '取引先コード設定時に処理
                    wkDate = frmInpDen.cmbNen.Text & sMark & frmInpDen.cmbMonth.Text & sMark & frmInpDen.cmbDay.Text
                    If selTab.SelectedIndex = 0 Then            '得意先
                        ' Customer edits reach the slip form only when its tab 0 or 1 is selected
                        ' and the codes are equal; supplier edits need tab 2 or 3.
                        If frmInpDen.DenTab.SelectedIndex = 0 Or frmInpDen.DenTab.SelectedIndex = 1 Then
                            If frmInpDen.txtTrCode.Text = tkCode.Text Then
                                With frmInpDen
                                    .txtTrName.Text = tkName.Text                   '得意先名
                                    tkAdrEdit(tkAdr1.Text & tkAdr2.Text)
                                    ' A closing day of "--" leaves the slip's existing closing
                                    ' text as it was, whereas "--" payment terms clear txtTrYaku
                                    ' and a "--" tax class shows zeiName for a blank code.
                                    If cmbtkShime.Text <> "--" Then                 '締日
                                        .txtTrShime.Text = shimeChar(cmbtkShime.Text)
                                    End If
                                    If cmbtkSight.Text <> "--" Then                 '支払
                                        ' Payment text joins sight, day and 日, e.g. sight "X" with
                                        ' day "10" gives "X10日".
                                        .txtTrYaku.Text = cmbtkSight.Text & cmbtkDay.Text & "日"
                                    Else
                                        .txtTrYaku.Text = vbNullString
                                    End If
                                    If cmbtkZei.Text <> "--" Then                   '税区分
                                        .txtTrZei.Text = cmbtkZei.Text
                                    Else
                                        .txtTrZei.Text = zeiName(" ", False)
                                    End If
                                End With
                                ' Totals are recomputed after the partner fields change; a failure
                                ' is reported but leaves the return value True.
                                If totalCmp(frmInpDen.DenTab.SelectedIndex, wkDate) = False Then
                                    errProc("frmMT10-inUpdate", "合計計算に失敗しました")
                                End If
                            End If
                        End If
                    Else                                            '仕入先
                        If frmInpDen.DenTab.SelectedIndex = 2 Or frmInpDen.DenTab.SelectedIndex = 3 Then
                            If frmInpDen.txtTrCode.Text = shiCode.Text Then
                                With frmInpDen
                                    .txtTrName.Text = shiName.Text                  '仕入先名
                                    ' Supplier addresses also go through tkAdrEdit, the same
                                    ' routine used for customer addresses.
                                    tkAdrEdit(shiAdr1.Text & shiAdr2.Text)
                                    If cmbshiShime.Text <> "--" Then                '締日
                                        .txtTrShime.Text = shimeChar(cmbshiShime.Text)
                                    End If
                                    If cmbshiSight.Text <> "--" Then                '支払
                                        .txtTrYaku.Text = cmbshiSight.Text & cmbshiDay.Text & "日"
                                    Else
                                        .txtTrYaku.Text = vbNullString
                                    End If
                                    If cmbshiZei.Text <> "--" Then                  '税区分
                                        .txtTrZei.Text = cmbshiZei.Text
                                    Else
                                        .txtTrZei.Text = zeiName(" ", False)
                                    End If
                                End With
                                If totalCmp(frmInpDen.DenTab.SelectedIndex, wkDate) = False Then
                                    errProc("frmMT10-inUpdate", "合計計算に失敗しました")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' The exception is swallowed and turned into False, which updSQL reports as a slip
            ' update failure.
            inUpdate = False
        End Try
    End Function

    '-----------------------------------------------------------------------------------
    '名称：    delSQL
    '機能：    削除処理
    '
    '引数：    なし
    '戻り値：  delSQL結果    Boolean
    '-----------------------------------------------------------------------------------
    Private Function delSQL() As Boolean

        Dim strSql As String            'SQL文
        Dim result As Boolean

        strSql = vbNullString
        Try
            ' The delete is keyed only by the code on the active tab.
            If selTab.SelectedIndex = 0 Then            '得意先
                '  削除処理
                strSql = "delete from FT10 where FT10010 = '" & tkCode.Text.Replace("'", "''") & "'"
                result = exeSQL(strSql, "FT10", FT10Array)
            Else        '仕入先
                strSql = "delete from FS10 where FS10010 = '" & shiCode.Text.Replace("'", "''") & "'"
                '  削除処理
                result = exeSQL(strSql, "FS10", FS10Array)
            End If

            ' False is returned only when exeSQL fails; after a successful delete, clearing or
            ' redisplay failures are reported through errProc and True is still returned.
            If result = False Then
                Return False
            Else
                '  初期化処理
                If Not initClr() Then
                    ' listDisp runs only after initClr succeeds, because the ElseIf skips it once
                    ' a clearing failure has been reported.
                    errProc("frmMT10-delSQL", "初期化に失敗しました。")
                ElseIf listDisp(False) = False Then
                    errProc("frmMT10-delSQL", "ﾃﾞｰﾀ再表示に失敗しました。")
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
