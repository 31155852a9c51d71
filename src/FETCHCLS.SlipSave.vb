' Saves the slip currently entered on frmInpDen into FS50 and, when an existing slip is rewritten,
' reads it back for redisplay. insSQL first runs a closing-period check on the first two tabs and
' lets the user stop if the slip date falls before the two most recent periods. It then decides
' between a new slip (allocating a number through denNoUpdSQL) and a rewrite (deleting the old
' rows first). Next it builds one ';'-separated SQL string of detail rows, an optional tax row and
' a line-99 total row, shaped by the selected tab, and runs it inside one DAO transaction.
' Afterwards it returns the next slip number, or fills hdTyP and the caller's lists from the saved
' rows, and finally sets FS50FirstDate.
Option Strict Off
Option Explicit On

Imports DAO
Partial Public Class FETCHCLS


    ''' <summary>
    ''' denDate is written into FS50030 and FS50040 and compared with the period bounds. intDenSw is
    ''' used only after a rewrite: 0 or 1 reads FT10 and FS41, anything else reads FS10, and FS50 is
    ''' re-read with kind intDenSw + 1. What gets written depends on the form's current tab, not on
    ''' intDenSw. strMsg, denSearchFlag, lngDenNo, hdTyP and the three lists are outputs; the lists
    ''' are only ever appended to, so a caller that wants just this slip must pass empty lists.
    ''' </summary>
    Public Shared Function insSQL(ByVal denDate As String, ByRef denSearchFlag As Boolean, ByRef strMsg As String, _
                                  ByRef lngDenNo As Long, ByVal intDenSw As Integer, ByRef hdTyP As hedType, _
                                  ByRef toriArray As ArrayList, ByRef FS41Array As ArrayList, ByRef FS50Array As ArrayList) As Boolean

        Dim intLoop As Integer, intBound As Integer, msgret As String
        Dim selSQL, strFrom, strInSQL, strDelSQL As String
        Dim execSQL() As String
        Dim strCodeFlg As Boolean
        Dim strTgNo, strTgDate, strTgBkName As String
        ' lngLoop numbers the written detail lines through FS50060, starting at 1 on each call.
        ' lngListNo and lngToriListNo hold IndexOf results, where -1 means not found. lngHaraZei
        ' is the per-line difference stored in FS50220.
        Dim lngLoop, lngListNo, lngToriListNo, lngNewKin, lngSiZei As Long, lngHaraZei As Long
        ' lngKinM totals the line amounts for the line-99 row. lngSiZeiM is never assigned in this
        ' method, so every column filled from it receives 0.
        Dim lngKinM, lngSiZeiM As Long
        Dim lngCurDenNo As Long
        Dim strZeiHasu As String
        ' toriYC holds only the code column of toriArray, in the same order, so an IndexOf on it
        ' gives the matching toriArray position.
        Dim toriYC As New ArrayList
        ' TorihikiArray is filled with the FS30010 codes in TourokuImport order, so a code's index
        ' here is also its FS30TYPE index in TourokuImport.
        Dim TorihikiArray As New ArrayList
        ' TourokuImport holds every FS30 row. kaisyuArray holds the partner's FT47 or FS47 rows
        ' and is passed, along with the other lists, to 商品台帳更新SQL.
        Dim TourokuImport As New ArrayList, kaisyuArray As New ArrayList
        Dim strCmpVal As String, strHaraZei As String, syoSyoK As String

        ' StartShimedd receives the start and end of the closing period that contains the
        ' partner's latest slip date. shimeArray then holds that period at index 0 and one earlier
        ' monthly period at each higher index.
        Dim StartShimedd As fromToDate
        Dim tmpStartDD, tmpEndDD As String
        Dim intShimedd As Integer
        Dim shimeArray() As dateCheck
        Dim intDiff As Integer

        Dim denChkSQL As String
        ' denLoop starts at 1 so that only the first FS50 row read back fills the hdTyP header.
        Dim denLoop As Long = 1

        Dim dtArr As New ArrayList

        ' No path in this method sets the result to False. Failures either show through errProc or
        ' are rethrown from the outer Catch.
        insSQL = True

        Try

            ' Db and rs are shared fields used by every query below. Db is closed at the end and,
            ' on an exception, released through closeOpenDb.
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())

            ' Slip kind FS50010 is the tab index plus one, so tabs 0 to 3 map to '1' to '4'.
            ' Together with the number in txtDenNo, this query is run later to tell a rewrite from
            ' a new slip. CLng throws on non-numeric text, and the outer Catch rethrows that.
            denChkSQL = "select * from FS50 where FS50010 = '" & frmInpDen.DenTab.SelectedIndex + 1 & "'"
            denChkSQL = denChkSQL & " and FS50050 = " & CLng(frmInpDen.txtDenNo.Text)

            ' The closing-period check applies only to kinds '1' and '2'. strMsg is set to Nothing
            ' or to the warning only when a period range is actually built; otherwise it keeps the
            ' value the caller passed in.
            If frmInpDen.DenTab.SelectedIndex <= 1 Then
                '同月複数伝票発生回避処理
                '　指定取引先の同年月内の伝票を確認
                '　該当データが確認されたとき
                '　同年月内の最初のデータと比較し日付範囲を確認
                '　０以外の値（検品はあり得ない）なら日付範囲を表示

                selSQL = "select * from FS50 where FS50250 = '" & shimeInt(frmInpDen.txtTrShime.Text) & "'"
                ' FS50010 is compared as text, so only kinds '1' and '2' match. Rows marked '*' in
                ' FS50260 are excluded. The descending sort puts the partner's latest FS50040
                ' first.
                selSQL = selSQL & " and FS50010 <= '2'"
                selSQL = selSQL & " and FS50260 <> '*'"
                selSQL = selSQL & " order by FS50040 DESC"
                rs = Db.OpenRecordset(selSQL)

                dtArr.Clear()

                ' A DAO RecordCount that is non-zero converts to True, so this means "at least one
                ' row". Only the first row is copied into dtArr.
                If rs.RecordCount Then
                    rs.MoveFirst()

                    Dim FS50TYPE_Obj1 As New FS50TYPE()

                    With FS50TYPE_Obj1
                        .FS50010R = rs.Fields("FS50010").Value
                        .FS50020R = rs.Fields("FS50020").Value
                        .FS50030R = rs.Fields("FS50030").Value
                        .FS50040R = rs.Fields("FS50040").Value
                        .FS50050R = rs.Fields("FS50050").Value
                        .FS50060R = rs.Fields("FS50060").Value
                        .FS50070R = rs.Fields("FS50070").Value
                        .FS50080R = rs.Fields("FS50080").Value
                        .FS50090R = rs.Fields("FS50090").Value
                        .FS50100R = rs.Fields("FS50100").Value
                        .FS50110R = rs.Fields("FS50110").Value
                        .FS50120R = rs.Fields("FS50120").Value
                        .FS50130R = rs.Fields("FS50130").Value
                        .FS50140R = rs.Fields("FS50140").Value
                        .FS50150R = rs.Fields("FS50150").Value
                        .FS50160R = rs.Fields("FS50160").Value
                        .FS50170R = rs.Fields("FS50170").Value
                        .FS50180R = rs.Fields("FS50180").Value
                        .FS50190R = rs.Fields("FS50190").Value
                        .FS50200R = rs.Fields("FS50200").Value
                        .FS50210R = rs.Fields("FS50210").Value
                        .FS50220R = rs.Fields("FS50220").Value
                        .FS50230R = rs.Fields("FS50230").Value
                        .FS50240R = rs.Fields("FS50240").Value
                        .FS50250R = rs.Fields("FS50250").Value
                        .FS50260R = rs.Fields("FS50260").Value
                        .FS50270R = rs.Fields("FS50270").Value
                    End With

                    dtArr.Add(FS50TYPE_Obj1)

                    ' tmpStartDD becomes the latest slip date of this closing group on the two
                    ' first kinds.
                    tmpStartDD = dtArr(0).FS50040R

                    selSQL = Nothing

                    ' Unlike the first query, this one has no kind filter and sorts ascending, so
                    ' its first row gives the earliest non-'*' date of the group across all kinds.
                    selSQL = "select * from FS50 where FS50250 = '" & shimeInt(frmInpDen.txtTrShime.Text) & "'"
                    selSQL = selSQL & " and FS50260 <> '*'"
                    selSQL = selSQL & " order by FS50040"

                    rs.Close()
                    ' The second query is opened only when shimeInt yields something numeric.
                    ' Otherwise tmpEndDD stays unset and no warning is computed.
                    If IsNumeric(shimeInt(frmInpDen.txtTrShime.Text)) Then

                        rs = Db.OpenRecordset(selSQL)

                        dtArr.Clear()

                        If rs.RecordCount Then
                            rs.MoveFirst()

                            Dim FS50TYPE_Obj2 As New FS50TYPE()

                            With FS50TYPE_Obj2
                                .FS50010R = rs.Fields("FS50010").Value
                                .FS50020R = rs.Fields("FS50020").Value
                                .FS50030R = rs.Fields("FS50030").Value
                                .FS50040R = rs.Fields("FS50040").Value
                                .FS50050R = rs.Fields("FS50050").Value
                                .FS50060R = rs.Fields("FS50060").Value
                                .FS50070R = rs.Fields("FS50070").Value
                                .FS50080R = rs.Fields("FS50080").Value
                                .FS50090R = rs.Fields("FS50090").Value
                                .FS50100R = rs.Fields("FS50100").Value
                                .FS50110R = rs.Fields("FS50110").Value
                                .FS50120R = rs.Fields("FS50120").Value
                                .FS50130R = rs.Fields("FS50130").Value
                                .FS50140R = rs.Fields("FS50140").Value
                                .FS50150R = rs.Fields("FS50150").Value
                                .FS50160R = rs.Fields("FS50160").Value
                                .FS50170R = rs.Fields("FS50170").Value
                                .FS50180R = rs.Fields("FS50180").Value
                                .FS50190R = rs.Fields("FS50190").Value
                                .FS50200R = rs.Fields("FS50200").Value
                                .FS50210R = rs.Fields("FS50210").Value
                                .FS50220R = rs.Fields("FS50220").Value
                                .FS50230R = rs.Fields("FS50230").Value
                                .FS50240R = rs.Fields("FS50240").Value
                                .FS50250R = rs.Fields("FS50250").Value
                                .FS50260R = rs.Fields("FS50260").Value
                                .FS50270R = rs.Fields("FS50270").Value
                            End With

                            dtArr.Add(FS50TYPE_Obj2)

                            rs.Close()

                            ' tmpEndDD is the earliest date. The month distance from it to the
                            ' latest period sets how many periods shimeArray covers.
                            tmpEndDD = dtArr(0).FS50040R

                            ' fromToShime fills StartShimedd from the closing date computed for
                            ' tmpStartDD. A False result goes to errProc and leaves strMsg
                            ' untouched.
                            If fromToShime(strShimeDay(tmpStartDD, shimeInt(frmInpDen.txtTrShime.Text)), StartShimedd) Then

                                ' Example: the earliest date falls on day 10 of a month, and the
                                ' latest period starts on day 21 three months later. DateDiff("m")
                                ' counts month boundaries and gives 3.
                                intShimedd = DateDiff("m", tmpEndDD, StartShimedd.startDay)

                                ' This compares the last two characters of each date as text,
                                ' which is the day for two-digit day strings. In the example, "10"
                                ' < "21" raises the count to 4, because the earliest date lies
                                ' before that month's period start.
                                If Right(tmpEndDD, 2) < Right(StartShimedd.startDay, 2) Then
                                    intShimedd = intShimedd + 1
                                End If

                                ' The array gets indexes 0 through intShimedd. Index 0 is the
                                ' latest period, and each higher index is one month earlier.
                                ReDim shimeArray(intShimedd)

                                shimeArray(0).startDate = StartShimedd.startDay
                                shimeArray(0).endDate = StartShimedd.endDay

                                If intShimedd > 0 Then

                                    ' Each earlier period is made by shifting both bounds back
                                    ' intLoop months. The end bound is then passed through calAdd
                                    ' together with the closing text and the original end day
                                    ' before it is stored.
                                    For intLoop = 1 To intShimedd

                                        intDiff = intLoop * -1
                                        shimeArray(intLoop).startDate = DateAdd("m", intDiff, StartShimedd.startDay)
                                        shimeArray(intLoop).endDate = DateAdd("m", intDiff, StartShimedd.endDay)
                                        shimeArray(intLoop).endDate = calAdd(frmInpDen.txtTrShime.Text, StartShimedd.endDay, shimeArray(intLoop).endDate)

                                    Next intLoop

                                    ' Only a slip dated no later than the start of the period one
                                    ' month back needs a search. Later dates skip the search and
                                    ' count as index 0.
                                    If denDate <= shimeArray(1).startDate Then

                                        For intLoop = 1 To UBound(shimeArray)

                                            ' When no period contains denDate, the For loop runs
                                            ' out and leaves intLoop at UBound + 1. That value is
                                            ' above the threshold below, so it also triggers the
                                            ' warning.
                                            If denDate >= shimeArray(intLoop).startDate And _
                                               denDate <= shimeArray(intLoop).endDate Then
                                                Exit For

                                            End If
                                        Next intLoop
                                    Else
                                        ' Setting intLoop to 0 marks a date in the latest or the
                                        ' previous period, which passes the check below.
                                        intLoop = 0

                                    End If

                                    ' intBound is 1, so dates in period index 0 or 1 clear strMsg.
                                    ' Example: with five periods, a date found at index 3, or
                                    ' found nowhere (intLoop 5), produces the warning.
                                    intBound = LBound(shimeArray) + 1

                                    If intLoop <= intBound Then
                                        strMsg = Nothing
                                    Else
                                        '強制書き換え実装
                                        strMsg = "請求書発行済み伝票です、この期間に伝票の追加・修正・" & vbCrLf & _
                                                 "削除を行うと請求書の残高が不一致になる為書換できません。" & vbCrLf & _
                                                 "「はい」で強制書換を行います、自己責任で行って下さい"

                                    End If


                                End If

                            Else
                                errProc("FETCHCLS-syuDateCheck", "締日範囲取得に失敗しました。")
                            End If
                        End If


                    End If

                End If

            Else
                ' Kinds '3' and '4' never get a closing-period warning.
                strMsg = Nothing

            End If

            ' In VB, comparing a string to Nothing is also True for an empty string, so both mean
            ' "no warning".
            If Not strMsg = Nothing Then

                ' This True is overwritten further down by the slip-exists test. After that point,
                ' denSearchFlag means only "existing slip being rewritten".
                denSearchFlag = True

                '強制書き換え確認
                msgret = Nothing
                ' MsgBox returns a MsgBoxResult, which is stored into a String under Option Strict
                ' Off. The comparison below converts back. Both No and Cancel abort.
                msgret = MsgBox(strMsg, vbYesNoCancel + vbExclamation, "MellaVex")

                If msgret = vbYes Then

                Else
                    ' Leaving here returns True with nothing written, so callers cannot tell an
                    ' aborted save from the result value alone.
                    Exit Function

                End If
            End If

            ' ReDim to -1 gives an empty array. The array is later reassigned by Split, once for
            ' numbering and once for the statements.
            ReDim execSQL(-1)

            '既存伝票の有無を確認
            rs = Db.OpenRecordset(denChkSQL)
            ' Any row with this kind and number makes this a rewrite. No rows means a new slip
            ' that needs a fresh number.
            If rs.RecordCount = 0 Then
                strCodeFlg = False
            Else
                strCodeFlg = True
            End If
            rs.Close()

            If Not strCodeFlg Then
                'データ無ければ新規
                '伝票番号更新SQLセット
                DbEngine.BeginTrans()
                ' denNoUpdSQL must return at least two ';'-separated parts. Part 0 is an update
                ' run inside the transaction, and part 1 is a select that must expose a denNo
                ' column.
                execSQL = Split(denNoUpdSQL(), ";")
                '更新
                Try
                    ' Only the update is inside this transaction. The select in part 1 is opened
                    ' after the commit or rollback.
                    Db.Execute(execSQL(0))
                    DbEngine.CommitTrans()
                Catch ex As Exception
                    ' On failure the update is rolled back and reported through errProc, and the
                    ' method goes on to read the number regardless.
                    DbEngine.Rollback()
                    errProc("FETCHCLS-insSQL", ex.ToString)
                End Try

                '伝票番号取得SQL
                rs = Db.OpenRecordset(execSQL(1))
                '先頭行を読む
                If rs.RecordCount Then
                    rs.MoveFirst()
                    ' The number read back becomes FS50050 for every row inserted below.
                    lngCurDenNo = rs.Fields("denNo").Value
                Else
                    ' When the select returns nothing, the slip is written with number -1.
                    lngCurDenNo = -1
                End If
                rs.Close()
            End If

            ' With no partner code, the product and collection lists stay empty. Every product
            ' lookup on tabs 0 and 2 then fails, and those lines are skipped with an error.
            If Not frmInpDen.txtTrCode.Text = Nothing Then
                '商品マスタ読込
                strInSQL = "select * from FS30 order by FS30010"
                ' The whole FS30 table is loaded, not just the codes on the slip, because lookups
                ' below go through positions in this list.
                rs = Db.OpenRecordset(strInSQL)

                TourokuImport.Clear()

                If rs.RecordCount Then
                    Cursor.Current = Cursors.WaitCursor
                    rs.MoveFirst()
                    ' Each row is copied into a new FS30TYPE before MoveNext, so the list never
                    ' shares one object between rows.
                    Do While Not rs.EOF
                        Dim FS30TYPE_Obj1 As New FS30TYPE()
                        With FS30TYPE_Obj1
                            .FS30010R = rs.Fields("FS30010").Value
                            .FS30020R = rs.Fields("FS30020").Value
                            .FS30030R = rs.Fields("FS30030").Value
                            .FS30040R = rs.Fields("FS30040").Value
                            .FS30050R = rs.Fields("FS30050").Value
                            .FS30060R = rs.Fields("FS30060").Value
                            .FS30070R = rs.Fields("FS30070").Value
                            .FS30080R = rs.Fields("FS30080").Value
                            .FS30090R = rs.Fields("FS30090").Value
                            .FS30100R = rs.Fields("FS30100").Value
                            .FS30110R = rs.Fields("FS30110").Value
                            .FS30120R = rs.Fields("FS30120").Value
                            .FS30130R = rs.Fields("FS30130").Value
                        End With

                        TourokuImport.Add(FS30TYPE_Obj1)
                        rs.MoveNext()
                    Loop
                End If

                rs.Close()

                strInSQL = Nothing

                If frmInpDen.DenTab.SelectedIndex <= 1 Then
                    ' The partner code is quoted with doubled apostrophes for the SQL literal.
                    ' Kinds '1' and '2' read FT47, and the other tabs read FS47 with the same
                    ' five-field shape.
                    strInSQL = "select * from FT47 where FT47010 = '" & Replace(frmInpDen.txtTrCode.Text, "'", "''") & "'"
                    strInSQL = strInSQL & " order by FT47010,FT47020"
                    rs = Db.OpenRecordset(strInSQL)

                    kaisyuArray.Clear()

                    If rs.RecordCount Then
                        Cursor.Current = Cursors.WaitCursor
                        rs.MoveFirst()
                        Do While Not rs.EOF
                            Dim FT47TYPE_Obj1 As New FT47TYPE()
                            With FT47TYPE_Obj1
                                .FT47010R = rs.Fields("FT47010").Value
                                .FT47020R = rs.Fields("FT47020").Value
                                .FT47030R = rs.Fields("FT47030").Value
                                .FT47040R = rs.Fields("FT47040").Value
                                .FT47050R = rs.Fields("FT47050").Value
                            End With

                            kaisyuArray.Add(FT47TYPE_Obj1)
                            rs.MoveNext()
                        Loop
                    End If
                Else
                    ' The FS47 rows go into the same kaisyuArray, so the product-ledger helper
                    ' receives one list whatever the tab.
                    strInSQL = "select * from FS47 where FS47010 = '" & Replace(frmInpDen.txtTrCode.Text, "'", "''") & "'"
                    strInSQL = strInSQL & " order by FS47010,FS47020"

                    kaisyuArray.Clear()

                    rs = Db.OpenRecordset(strInSQL)

                    If rs.RecordCount Then
                        Cursor.Current = Cursors.WaitCursor
                        rs.MoveFirst()
                        Do While Not rs.EOF
                            Dim FS47TYPE_Obj1 As New FS47TYPE()
                            With FS47TYPE_Obj1
                                .FS47010R = rs.Fields("FS47010").Value
                                .FS47020R = rs.Fields("FS47020").Value
                                .FS47030R = rs.Fields("FS47030").Value
                                .FS47040R = rs.Fields("FS47040").Value
                                .FS47050R = rs.Fields("FS47050").Value
                            End With

                            kaisyuArray.Add(FS47TYPE_Obj1)
                            rs.MoveNext()
                        Loop
                    End If
                End If
            End If

            rs.Close()
            ' After this, rs is reopened for every later query. UnSetClass releases the object
            ' reference.
            UnSetClass(rs)

            If strCodeFlg Then
                '修正
                '削除SQL作成
                strDelSQL = "delete from FS50 where FS50010 ='" & frmInpDen.DenTab.SelectedIndex + 1 & "'"
                strDelSQL = strDelSQL & " and FS50050 = " & CLng(frmInpDen.txtDenNo.Text) & ";"

                ' For a rewrite the slip keeps its typed-in number, converted implicitly from the
                ' text box under Option Strict Off.
                lngCurDenNo = frmInpDen.txtDenNo.Text

                denSearchFlag = True
            Else
                denSearchFlag = False
            End If

            ' Tab 0 writes kind '1' rows. FS50060 runs 1, 2, … for products, then the tax row when
            ' slip-level tax applies, and then 99 for the total.
            If frmInpDen.DenTab.SelectedIndex = 0 Then
                '売上　得意先毎、担当者毎
                '税端数
                strZeiHasu = frmInpDen.txt売上税端数.Text
                '商品コードの一覧
                For intLoop = 0 To CInt(TourokuImport.Count - 1)
                    ' After this loop, TorihikiArray holds only the codes in FS30 sort order, so
                    ' IndexOf on an entered code returns the position of its full FS30TYPE.
                    TorihikiArray.Add(TourokuImport(intLoop).FS30010R)
                Next intLoop

                '戻りのstringにSQLを練りたす
                strInSQL = Nothing

                ' Starting from the delete text means that a rewrite first removes every stored
                ' row of the slip, including its tax and 99 rows.
                If denSearchFlag Then
                    strInSQL = strDelSQL
                End If

                ' The grid has ten fixed rows addressed by control name. A row with an empty
                ' product code is skipped without using a line number.
                For intLoop = 1 To 10
                    If Not frmInpDen.uriPage.Controls("uriSyCode" & intLoop).Text = Nothing Then

                        'データ検索
                        lngListNo = TorihikiArray.IndexOf(frmInpDen.uriPage.Controls("uriSyCode" & intLoop).Text)

                        If Not lngListNo = -1 Then

                            'FS50 INSERTOK
                            lngLoop = lngLoop + 1

                            'ラインカウント：１行単位の手数料の計算
                            If FC00320Z = "0" Then
                                ' The first argument is converted with CInt when FC00320Z is "0",
                                ' and with CSng otherwise, so fractional quantities are accepted
                                ' only in the second mode. The cost is passed as text after a CSng
                                ' round trip.
                                lngNewKin = kingakuCmp(CInt(frmInpDen.uriPage.Controls("uriSu" & intLoop).Text), CStr(CSng(frmInpDen.uriPage.Controls("uriGenka" & intLoop).Text)), strZeiHasu)
                            Else
                                lngNewKin = kingakuCmp(CSng(frmInpDen.uriPage.Controls("uriSu" & intLoop).Text), CStr(CSng(frmInpDen.uriPage.Controls("uriGenka" & intLoop).Text)), strZeiHasu)
                            End If

                            ' Example: if uriKin holds 1100 and kingakuCmp returns 1000,
                            ' lngHaraZei is 100. That difference is written to FS50220 of this
                            ' line.
                            lngHaraZei = CLng(frmInpDen.uriPage.Controls("uriKin" & intLoop).Text) - lngNewKin

                            'SQL文の追加：1行単位の得意先部分と項目の追加
                            strInSQL = strInSQL & "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,"
                            strInSQL = strInSQL & "FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120,"
                            strInSQL = strInSQL & "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,"
                            strInSQL = strInSQL & "FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,"
                            strInSQL = strInSQL & "FS50270)"

                            strInSQL = strInSQL & " values("

                            'FS50010
                            strInSQL = strInSQL & "'" & frmInpDen.DenTab.SelectedIndex + 1 & "',"
                            'FS50020
                            strInSQL = strInSQL & "'" & trKub() & "',"
                            'FS50030
                            strInSQL = strInSQL & "'" & denDate & "',"
                            'FS50040
                            strInSQL = strInSQL & "'" & denDate & "',"
                            'FS50050
                            strInSQL = strInSQL & lngCurDenNo & ","
                            'FS50060
                            strInSQL = strInSQL & lngLoop & ","
                            'FS50070
                            strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "',"
                            'FS50080
                            strInSQL = strInSQL & "'" & Replace(Trim(Left(frmInpDen.cmbTanto.Text, 3)), "'", "''") & "',"
                            'FS50090
                            strInSQL = strInSQL & "'000',"
                            'FS50100
                            strInSQL = strInSQL & "'000',"
                            'FS50110
                            strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.uriPage.Controls("uriTana" & intLoop).Text), "'", "''") & "',"
                            'FS50120
                            strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.uriPage.Controls("uriSyCode" & intLoop).Text), "'", "''") & "',"
                            'FS50130
                            strInSQL = strInSQL & "'" & TourokuImport(CInt(lngListNo)).FS30020R & "',"
                            'FS50140
                            strInSQL = strInSQL & "'" & setChar(cvInpData(frmInpDen.uriPage.Controls("uriSyName" & intLoop).Text)) & "',"
                            'FS50150
                            strInSQL = strInSQL & "'" & setChar(cvInpData(frmInpDen.uriPage.Controls("uriKikaku" & intLoop).Text)) & "',"
                            'FS50160
                            strInSQL = strInSQL & "'" & setChar(cvInpData(frmInpDen.uriPage.Controls("uriTan" & intLoop).Text)) & "',"
                            'FS50170
                            strInSQL = strInSQL & "'" & TourokuImport(CInt(lngListNo)).FS30100R & "',"

                            'FS50180
                            If FC00320Z = "0" Then
                                ' FS50180 takes the quantity as a whole number through zeroSet
                                ' when FC00320Z is "0", and as possibly fractional text through
                                ' SngzeroSet otherwise, matching the amount calculation above.
                                strInSQL = strInSQL & zeroSet(CLng(frmInpDen.uriPage.Controls("uriSu" & intLoop).Text)) & ","
                            Else
                                '小数点対応分
                                strInSQL = strInSQL & SngzeroSet(frmInpDen.uriPage.Controls("uriSu" & intLoop).Text) & ","
                            End If


                            'FS50190
                            strInSQL = strInSQL & CSng(frmInpDen.uriPage.Controls("uriTanka" & intLoop).Text) & ","
                            'FS50200
                            strInSQL = strInSQL & CLng(frmInpDen.uriPage.Controls("uriKin" & intLoop).Text) & ","
                            'FS50210
                            strInSQL = strInSQL & CSng(frmInpDen.uriPage.Controls("uriGenka" & intLoop).Text) & ","
                            'FS50220
                            strInSQL = strInSQL & lngHaraZei & ","
                            'FS50230
                            strInSQL = strInSQL & "'" & setChar(cvInpData(frmInpDen.uriPage.Controls("uriBikoh").Text)) & "',"
                            'FS50240(CrLF)
                            strInSQL = strInSQL & "'  ',"
                            'FS50250(締め日)
                            strInSQL = strInSQL & "'" & shimeInt(frmInpDen.txtTrShime.Text) & "',"
                            'FS50260
                            strInSQL = strInSQL & "'0',"
                            'FS50270
                            strInSQL = strInSQL & "'" & Date.Today & "');"

                            ' Only lines that were actually written add to lngKinM. A product that
                            ' is not found contributes nothing to the total row.
                            lngKinM = lngKinM + CLng(frmInpDen.uriPage.Controls("uriKin" & intLoop).Text)
                            lngSiZei = lngSiZei + lngHaraZei

                        Else

                            ' A code not found in FS30 is reported and its row dropped. The other
                            ' rows are still saved, and lngLoop does not advance.
                            errProc("frmInpDen-insSQL", "該当商品がありません。")
                        End If

                    End If

                Next intLoop


                '売上伝票内税対応
                If frmInpDen.txtTrZei.Text = "伝票" Then
                    ' When the partner's tax mode text is "伝票", a separate tax line is added. It
                    ' carries the slip tax from uriZei in FS50200 and the marker 'zeicode' in
                    ' FS50120, and the read-back query later filters on that marker.
                    lngLoop = lngLoop + 1

                    strInSQL = strInSQL & "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,"
                    strInSQL = strInSQL & "FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120,"
                    strInSQL = strInSQL & "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,"
                    strInSQL = strInSQL & "FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,"
                    strInSQL = strInSQL & "FS50270)"
                    strInSQL = strInSQL & " values("
                    'FS50010
                    strInSQL = strInSQL & "'1',"
                    'FS50020
                    strInSQL = strInSQL & "'" & trKub() & "',"
                    'FS50030
                    strInSQL = strInSQL & "'" & denDate & "',"
                    'FS50040
                    strInSQL = strInSQL & "'" & denDate & "',"
                    'FS50050
                    strInSQL = strInSQL & lngCurDenNo & ","
                    'FS50060
                    strInSQL = strInSQL & lngLoop & ","
                    'FS50070
                    strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "',"
                    'FS50080
                    strInSQL = strInSQL & "'" & Replace(Trim(Left(frmInpDen.cmbTanto.Text, 3)), "'", "''") & "',"
                    'FS50090
                    strInSQL = strInSQL & "'000',"
                    'FS50100
                    strInSQL = strInSQL & "'000',"
                    'FS50110
                    strInSQL = strInSQL & "'000',"
                    'FS50120
                    strInSQL = strInSQL & "'zeicode',"
                    'FS50130
                    strInSQL = strInSQL & "'zec',"
                    'FS50140
                    strInSQL = strInSQL & "'消費税',"
                    'FS50150
                    strInSQL = strInSQL & "' ',"
                    'FS50160
                    strInSQL = strInSQL & "' ',"
                    'FS50170
                    strInSQL = strInSQL & "'1',"
                    'FS50180
                    strInSQL = strInSQL & lngSiZeiM & ","
                    'FS50190
                    strInSQL = strInSQL & lngSiZeiM & ","
                    'FS50200
                    strInSQL = strInSQL & CLng(frmInpDen.uriZei.Text) & ","
                    'FS50210
                    strInSQL = strInSQL & lngSiZeiM & ","
                    'FS50220
                    strInSQL = strInSQL & lngSiZeiM & ","
                    'FS50230
                    strInSQL = strInSQL & "'  ',"
                    'FS50240(CrLF)
                    strInSQL = strInSQL & "'  ',"
                    'FS50250(締め日)
                    strInSQL = strInSQL & "'" & shimeInt(frmInpDen.txtTrShime.Text) & "',"
                    'FS50260
                    strInSQL = strInSQL & "'0',"
                    'FS50270
                    strInSQL = strInSQL & "'" & Date.Today & "');"
                    ' strHaraZei records whether a tax line was written. It is stored in FS50160
                    ' of the sales total row.
                    strHaraZei = "1"
                Else
                    strHaraZei = "0"
                End If

                ' The total row uses line number 99. FS50200 holds lngKinM plus uriZei, whether or
                ' not a tax line exists, and FS50220 holds lngKinM. Example: lines of 1000, 2000
                ' and 500 with uriZei 350 give 3850 and 3500. FS50250 is left blank on this row.
                strInSQL = strInSQL & "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,"
                strInSQL = strInSQL & "FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120,"
                strInSQL = strInSQL & "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,"
                strInSQL = strInSQL & "FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,"
                strInSQL = strInSQL & "FS50270)"
                strInSQL = strInSQL & " values("
                'FS50010
                strInSQL = strInSQL & "'1',"
                'FS50020
                strInSQL = strInSQL & "'" & trKub() & "',"
                'FS50030
                strInSQL = strInSQL & "'" & denDate & "',"
                'FS50040
                strInSQL = strInSQL & "'" & denDate & "',"
                'FS50050
                strInSQL = strInSQL & lngCurDenNo & ","
                'FS50060
                strInSQL = strInSQL & "99,"
                'FS50070
                strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "',"
                'FS50080
                strInSQL = strInSQL & "'000',"
                'FS50090
                strInSQL = strInSQL & "'000',"
                'FS50100
                strInSQL = strInSQL & "'000',"
                'FS50110
                strInSQL = strInSQL & "'000',"
                'FS50120
                strInSQL = strInSQL & "' ',"
                'FS50130
                strInSQL = strInSQL & "'合計',"
                'FS50140
                strInSQL = strInSQL & "' ',"
                'FS50150
                strInSQL = strInSQL & "' ',"
                'FS50160
                strInSQL = strInSQL & "'" & strHaraZei & "',"
                'FS50170
                strInSQL = strInSQL & "' ',"
                'FS50180
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50190
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50200
                strInSQL = strInSQL & CStr(lngKinM + CLng(frmInpDen.uriZei.Text)) & ","
                'FS50210
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50220
                strInSQL = strInSQL & lngKinM & ","
                'FS50230
                strInSQL = strInSQL & "' ',"
                'FS50240(CrLF)
                strInSQL = strInSQL & "' ',"
                'FS50250(締め日)
                strInSQL = strInSQL & "' ',"
                'FS50260
                strInSQL = strInSQL & "'0',"
                'FS50270
                strInSQL = strInSQL & "'" & Date.Today & "');"

                'フラグ更新制御
                If frmInpDen.opUri.Checked = True Then

                    '商品台帳更新SQL呼び出し関数
                    syoSyoK = 商品台帳更新SQL(TourokuImport, TorihikiArray, kaisyuArray, denDate)

                    ' The helper's text is appended unchanged. It runs correctly only if it uses
                    ' the same ';' separation that the split before execution relies on.
                    If Not syoSyoK = Nothing Then
                        strInSQL = strInSQL & syoSyoK

                    End If
                End If

            ElseIf frmInpDen.DenTab.SelectedIndex = 1 Then
                '仕入　得意先毎、担当者毎

                strInSQL = Nothing
                ' Tab 1 writes kind '2' rows from eight fixed amount boxes. FS50020 stores the box
                ' index rather than trKub().
                If denSearchFlag Then
                    strInSQL = strDelSQL
                End If

                'NYUデータ入力ループ"8"
                For intLoop = 1 To 8


                    ' VB's And evaluates both sides, so CDbl runs even on an empty box. Each box
                    ' must hold text that CDbl accepts, or the outer handler rethrows the
                    ' conversion error.
                    If Not frmInpDen.nyuPage.Controls("nyuKin" & intLoop).Text = Nothing And _
                       Not CDbl(frmInpDen.nyuPage.Controls("nyuKin" & intLoop).Text) = 0 Then

                        lngLoop = lngLoop + 1

                        'FS50 INSERTOK

                        If strCmpVal = Nothing Then
                            ' strCmpVal keeps the index of the first non-zero box and becomes
                            ' FS50020 of the total row. Example: with boxes 3 and 5 filled, it is
                            ' "3".
                            strCmpVal = CStr(intLoop)
                        End If

                        strInSQL = strInSQL & "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,"
                        strInSQL = strInSQL & "FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120,"
                        strInSQL = strInSQL & "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,"
                        strInSQL = strInSQL & "FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,"
                        strInSQL = strInSQL & "FS50270)"
                        strInSQL = strInSQL & " values("
                        '手形の場合は手形番号と期日と金融機関を入れる
                        If intLoop = 5 Then
                            ' Only box 5 carries the extra nyuGp values. Its number, date and bank
                            ' go into FS50120, FS50240 and FS50140. For other boxes these are
                            ' Nothing, so the helpers receive Nothing.
                            strTgNo = frmInpDen.nyuGp.Controls("nyuTgNo").Text
                            strTgDate = frmInpDen.nyuGp.Controls("nyuTgDate").Text
                            strTgBkName = frmInpDen.nyuGp.Controls("nyuTgBkName").Text
                        Else
                            strTgNo = Nothing
                            strTgDate = Nothing
                            strTgBkName = Nothing
                        End If
                        'FS50010
                        strInSQL = strInSQL & "'2',"
                        'FS50020
                        strInSQL = strInSQL & "'" & intLoop & "',"
                        'FS50030
                        strInSQL = strInSQL & "'" & denDate & "',"
                        'FS50040
                        strInSQL = strInSQL & "'" & denDate & "',"
                        'FS50050
                        strInSQL = strInSQL & lngCurDenNo & ","
                        'FS50060
                        strInSQL = strInSQL & lngLoop & ","
                        'FS50070
                        strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "',"
                        'FS50080
                        strInSQL = strInSQL & "'" & Replace(Trim(Left(frmInpDen.cmbTanto.Text, 3)), "'", "''") & "',"
                        'FS50090
                        strInSQL = strInSQL & "'000',"
                        'FS50100
                        strInSQL = strInSQL & "'000',"
                        'FS50110
                        strInSQL = strInSQL & "'000',"
                        'FS50120
                        strInSQL = strInSQL & "'" & spaceSet(cvInpData(strTgNo)) & "',"
                        'FS50130
                        strInSQL = strInSQL & "'" & "000" & "',"
                        'FS50140
                        strInSQL = strInSQL & "'" & setChar(cvInpData(strTgBkName)) & "',"
                        'FS50150
                        strInSQL = strInSQL & "'  ',"
                        'FS50160
                        strInSQL = strInSQL & "'  ',"
                        'FS50170
                        strInSQL = strInSQL & "'0',"
                        'FS50180
                        strInSQL = strInSQL & lngSiZeiM & ","
                        'FS50190
                        strInSQL = strInSQL & lngSiZeiM & ","
                        'FS50200
                        strInSQL = strInSQL & CStr(CLng(frmInpDen.nyuPage.Controls("nyuKin" & intLoop).Text)) & ","
                        'FS50210
                        strInSQL = strInSQL & lngSiZeiM & ","
                        'FS50220
                        strInSQL = strInSQL & lngSiZeiM & ","
                        'FS50230
                        strInSQL = strInSQL & "'" & setChar(cvInpData(frmInpDen.nyuPage.Controls("nyuBikoh" & intLoop).Text)) & "',"
                        'FS50240(CrLF)
                        strInSQL = strInSQL & "'" & setChar(strTgDate) & "',"
                        'FS50250(締め日)
                        strInSQL = strInSQL & "'" & shimeInt(frmInpDen.txtTrShime.Text) & "',"
                        'FS50260
                        strInSQL = strInSQL & "'0',"
                        'FS50270
                        strInSQL = strInSQL & "'" & Date.Today & "');"


                    End If

                    ' This sum is outside the If, so every box is converted with CLng, including
                    ' the skipped zero ones, which add 0. Example: boxes 3 = 5000 and 5 = 2000
                    ' give 7000 on the total row.
                    lngKinM = lngKinM + CLng(frmInpDen.nyuPage.Controls("nyuKin" & intLoop).Text)
                Next intLoop

                ' The kind '2' total row stores the plain sum in FS50200 and has no tax component.
                ' If no box was filled, strCmpVal is still Nothing and FS50020 is written as an
                ' empty literal.
                strInSQL = strInSQL & "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,"
                strInSQL = strInSQL & "FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120,"
                strInSQL = strInSQL & "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,"
                strInSQL = strInSQL & "FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,"
                strInSQL = strInSQL & "FS50270)"
                strInSQL = strInSQL & " values("

                'FS50010
                strInSQL = strInSQL & "'2',"
                'FS50020
                strInSQL = strInSQL & "'" & strCmpVal & "',"
                'FS50030
                strInSQL = strInSQL & "'" & denDate & "',"
                'FS50040
                strInSQL = strInSQL & "'" & denDate & "',"
                'FS50050
                strInSQL = strInSQL & lngCurDenNo & ","
                'FS50060
                strInSQL = strInSQL & "99,"
                'FS50070
                strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "',"
                'FS50080
                strInSQL = strInSQL & "'" & Replace(Trim(Left(frmInpDen.cmbTanto.Text, 3)), "'", "''") & "',"
                'FS50090
                strInSQL = strInSQL & "'000',"
                'FS50100
                strInSQL = strInSQL & "'000',"
                'FS50110
                strInSQL = strInSQL & "'000',"
                'FS50120
                strInSQL = strInSQL & "' ',"
                'FS50130
                strInSQL = strInSQL & "'000',"
                'FS50140
                strInSQL = strInSQL & "' ',"
                'FS50150
                strInSQL = strInSQL & "'  ',"
                'FS50160
                strInSQL = strInSQL & "'  ',"
                'FS50170
                strInSQL = strInSQL & "'0',"
                'FS50180
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50190
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50200
                strInSQL = strInSQL & lngKinM & ","
                'FS50210
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50220
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50230
                strInSQL = strInSQL & "'  ',"
                'FS50240(CrLF)
                strInSQL = strInSQL & "'  ',"
                'FS50250(締め日)
                strInSQL = strInSQL & "'" & shimeInt(frmInpDen.txtTrShime.Text) & "',"
                'FS50260
                strInSQL = strInSQL & "'0',"
                'FS50270
                strInSQL = strInSQL & "'" & Date.Today & "');"

            ElseIf frmInpDen.DenTab.SelectedIndex = 2 Then
                '手入力伝票
                'S伝票内税対応

                For intLoop = 0 To CInt(TourokuImport.Count - 1)
                    ' Tab 2 rebuilds the same code index as tab 0. The branches are exclusive, so
                    ' TorihikiArray is filled only once per call.
                    TorihikiArray.Add(TourokuImport(intLoop).FS30010R)
                Next intLoop

                strInSQL = Nothing
                If denSearchFlag Then
                    strInSQL = strDelSQL
                End If
                ' The logic mirrors the sales loop, but uses shi* controls and kind '3'. There is
                ' no kingakuCmp step, and FS50080, FS50210 and FS50220 are fixed, the last two at
                ' 0 through lngSiZeiM.
                For intLoop = 1 To 10
                    If Not frmInpDen.shiPage.Controls("shiSyCode" & intLoop).Text = Nothing Then
                        lngListNo = TorihikiArray.IndexOf(frmInpDen.shiPage.Controls("shiSyCode" & intLoop).Text)

                        If Not lngListNo = -1 Then
                            '行数
                            lngLoop = lngLoop + 1

                            '仕入しか来ない
                            'SQL文の追加：1行単位の得意先部分と項目の追加

                            strInSQL = strInSQL & "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,"
                            strInSQL = strInSQL & "FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120,"
                            strInSQL = strInSQL & "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,"
                            strInSQL = strInSQL & "FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,"
                            strInSQL = strInSQL & "FS50270)"
                            strInSQL = strInSQL & " values("
                            'FS50010
                            strInSQL = strInSQL & "'3',"
                            'FS50020
                            strInSQL = strInSQL & "'" & trKub() & "',"
                            'FS50030
                            strInSQL = strInSQL & "'" & denDate & "',"
                            'FS50040
                            strInSQL = strInSQL & "'" & denDate & "',"
                            'FS50050
                            strInSQL = strInSQL & lngCurDenNo & ","
                            'FS50060
                            strInSQL = strInSQL & lngLoop & ","
                            'FS50070
                            strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "',"
                            'FS50080
                            strInSQL = strInSQL & "'000',"
                            'FS50090
                            strInSQL = strInSQL & "'000',"
                            'FS50100
                            strInSQL = strInSQL & "'000',"
                            'FS50110
                            strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.shiPage.Controls("shiTana" & intLoop).Text), "'", "''") & "',"
                            'FS50120
                            strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.shiPage.Controls("shiSyCode" & intLoop).Text), "'", "''") & "',"
                            'FS50130
                            strInSQL = strInSQL & "'" & TourokuImport(CInt(lngListNo)).FS30020R & "',"
                            'FS50140
                            strInSQL = strInSQL & "'" & setChar(cvInpData(frmInpDen.shiPage.Controls("shiSyName" & intLoop).Text)) & "',"
                            'FS50150
                            strInSQL = strInSQL & "'" & setChar(cvInpData(frmInpDen.shiPage.Controls("shiKikaku" & intLoop).Text)) & "',"
                            'FS50160
                            strInSQL = strInSQL & "'" & setChar(cvInpData(frmInpDen.shiPage.Controls("shiTan" & intLoop).Text)) & "',"
                            'FS50170
                            strInSQL = strInSQL & "'" & TourokuImport(CInt(lngListNo)).FS30100R & "',"

                            'FS50180
                            If FC00320Z = "0" Then
                                strInSQL = strInSQL & zeroSet(CLng(frmInpDen.shiPage.Controls("shiSu" & intLoop).Text)) & ","
                            Else
                                '小数点対応分
                                strInSQL = strInSQL & SngzeroSet(frmInpDen.shiPage.Controls("shiSu" & intLoop).Text) & ","
                            End If

                            'FS50190
                            strInSQL = strInSQL & CSng(frmInpDen.shiPage.Controls("shiTanka" & intLoop).Text) & ","
                            'FS50200
                            strInSQL = strInSQL & CLng(frmInpDen.shiPage.Controls("shiKin" & intLoop).Text) & ","
                            'FS50210
                            strInSQL = strInSQL & lngSiZeiM & ","
                            'FS50220
                            strInSQL = strInSQL & lngSiZeiM & ","
                            'FS50230
                            strInSQL = strInSQL & "'" & setChar(cvInpData(frmInpDen.shiPage.Controls("shiBikoh").Text)) & "',"
                            'FS50240(CrLF)
                            strInSQL = strInSQL & "'  ',"
                            'FS50250(締め日)
                            strInSQL = strInSQL & "'" & shimeInt(frmInpDen.txtTrShime.Text) & "',"
                            'FS50260
                            strInSQL = strInSQL & "'0',"
                            'FS50270
                            strInSQL = strInSQL & "'" & Date.Today & "');"

                            ' Only matched, written lines feed lngKinM. The total row adds shiZei
                            ' to it.
                            lngKinM = lngKinM + CLng(frmInpDen.shiPage.Controls("shiKin" & intLoop).Text)

                        Else

                            errProc("frmInpDen-insSQL", "該当商品がありません。")
                        End If

                    End If

                Next intLoop

                '手入力伝票内税対応
                If frmInpDen.txtTrZei.Text = "伝票" Then
                    ' The tax line matches the sales version except for kind '3' and shiZei. It is
                    ' still identified by 'zeicode' in FS50120.
                    lngLoop = lngLoop + 1

                    strInSQL = strInSQL & "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,"
                    strInSQL = strInSQL & "FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120,"
                    strInSQL = strInSQL & "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,"
                    strInSQL = strInSQL & "FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,"
                    strInSQL = strInSQL & "FS50270)"
                    strInSQL = strInSQL & " values("
                    'FS50010
                    strInSQL = strInSQL & "'3',"
                    'FS50020
                    strInSQL = strInSQL & "'" & trKub() & "',"
                    'FS50030
                    strInSQL = strInSQL & "'" & denDate & "',"
                    'FS50040
                    strInSQL = strInSQL & "'" & denDate & "',"
                    'FS50050
                    strInSQL = strInSQL & lngCurDenNo & ","
                    'FS50060
                    strInSQL = strInSQL & lngLoop & ","
                    'FS50070
                    strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "',"
                    'FS50080
                    strInSQL = strInSQL & "'000',"
                    'FS50090
                    strInSQL = strInSQL & "'000',"
                    'FS50100
                    strInSQL = strInSQL & "'000',"
                    'FS50110
                    strInSQL = strInSQL & "'000',"
                    'FS50120
                    strInSQL = strInSQL & "'zeicode',"
                    'FS50130
                    strInSQL = strInSQL & "'" & "zec" & "',"
                    'FS50140
                    strInSQL = strInSQL & "'消費税',"
                    'FS50150
                    strInSQL = strInSQL & "' ',"
                    'FS50160
                    strInSQL = strInSQL & "' ',"
                    'FS50170
                    strInSQL = strInSQL & "'1',"
                    'FS50180
                    strInSQL = strInSQL & lngSiZeiM & ","
                    'FS50190
                    strInSQL = strInSQL & lngSiZeiM & ","
                    'FS50200
                    strInSQL = strInSQL & CLng(frmInpDen.shiZei.Text) & ","
                    'FS50210
                    strInSQL = strInSQL & lngSiZeiM & ","
                    'FS50220
                    strInSQL = strInSQL & lngSiZeiM & ","
                    'FS50230
                    strInSQL = strInSQL & "'  ',"
                    'FS50240(CrLF)
                    strInSQL = strInSQL & "'  ',"
                    'FS50250(締め日)
                    strInSQL = strInSQL & "'" & shimeInt(frmInpDen.txtTrShime.Text) & "',"
                    'FS50260
                    strInSQL = strInSQL & "'0',"
                    'FS50270
                    strInSQL = strInSQL & "'" & Date.Today & "');"
                    ' For kind '3', this flag is placed in FS50150 of the total row, not FS50160
                    ' as on sales, so any reader of the flag must check the column by kind.
                    strHaraZei = "1"

                Else
                    strHaraZei = "0"
                End If

                ' On the kind '3' total row, '合計' goes into FS50120 rather than FS50130 as on
                ' sales. FS50200 is lngKinM plus shiZei, and FS50220 is 0.
                strInSQL = strInSQL & "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,"
                strInSQL = strInSQL & "FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120,"
                strInSQL = strInSQL & "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,"
                strInSQL = strInSQL & "FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,"
                strInSQL = strInSQL & "FS50270)"
                strInSQL = strInSQL & " values("
                'FS50010
                strInSQL = strInSQL & "'3',"
                'FS50020
                strInSQL = strInSQL & "'" & trKub() & "',"
                'FS50030
                strInSQL = strInSQL & "'" & denDate & "',"
                'FS50040
                strInSQL = strInSQL & "'" & denDate & "',"
                'FS50050
                strInSQL = strInSQL & lngCurDenNo & ","
                'FS50060
                '小計は99
                strInSQL = strInSQL & "99,"
                'FS50070
                strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "',"
                'FS50080
                strInSQL = strInSQL & "'000',"
                'FS50090
                strInSQL = strInSQL & "'000',"
                'FS50100
                strInSQL = strInSQL & "'000',"
                'FS50110
                strInSQL = strInSQL & "'000',"
                'FS50120
                strInSQL = strInSQL & "'" & "合計" & "',"
                'FS50130
                strInSQL = strInSQL & "' ',"
                'FS50140
                strInSQL = strInSQL & "' ',"
                'FS50150
                strInSQL = strInSQL & "'" & strHaraZei & "',"
                'FS50160
                strInSQL = strInSQL & "' ',"
                'FS50170
                strInSQL = strInSQL & "' ',"
                'FS50180
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50190
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50200
                strInSQL = strInSQL & CStr(lngKinM + CLng(frmInpDen.shiZei.Text)) & ","
                'FS50210
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50220
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50230
                strInSQL = strInSQL & "' ',"
                'FS50240(CrLF)
                strInSQL = strInSQL & "' ',"
                'FS50250(締め日)
                strInSQL = strInSQL & "' ',"
                'FS50260
                strInSQL = strInSQL & "'0',"
                'FS50270
                strInSQL = strInSQL & "'" & Date.Today & "');"

                'フラグ更新制御
                If frmInpDen.opUri.Checked = True Then

                    '商品台帳更新SQL呼び出し関数
                    syoSyoK = 商品台帳更新SQL(TourokuImport, TorihikiArray, kaisyuArray, denDate)

                    If Not syoSyoK = Nothing Then
                        strInSQL = strInSQL & syoSyoK

                    End If
                End If

            Else 'Harai

                '戻りのstringにSQLを練りたす
                strInSQL = Nothing
                ' Any tab index above 2 writes kind '4' rows from the har* controls. The structure
                ' is the same as the kind '2' branch.
                If denSearchFlag Then
                    strInSQL = strDelSQL
                End If

                For intLoop = 1 To 8

                    ' As on tab 1, both conditions are always evaluated, so each of the eight
                    ' harKin boxes must hold numeric text.
                    If Not frmInpDen.harPage.Controls("harKin" & intLoop).Text = Nothing And _
                       Not CDbl(frmInpDen.harPage.Controls("harKin" & intLoop).Text) = 0 Then

                        lngLoop = lngLoop + 1


                        'FS50 INSERTOK

                        If strCmpVal = Nothing Then
                            ' The first written box index becomes FS50020 of the kind '4' total
                            ' row, matching the rule used for kind '2'.
                            strCmpVal = CStr(intLoop)
                        End If

                        strInSQL = strInSQL & "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,"
                        strInSQL = strInSQL & "FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120,"
                        strInSQL = strInSQL & "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,"
                        strInSQL = strInSQL & "FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,"
                        strInSQL = strInSQL & "FS50270)"
                        strInSQL = strInSQL & " values("
                        '手形の場合は振出銀行と振出日と手形番号を入れる

                        If intLoop = 5 Then
                            ' Box 5 takes its extra number, date and bank from harGp. Every other
                            ' box writes empty values in those columns.
                            strTgNo = frmInpDen.harGp.Controls("harTgNo").Text
                            strTgDate = frmInpDen.harGp.Controls("harTgDate").Text
                            strTgBkName = frmInpDen.harGp.Controls("harTgBkName").Text
                        Else
                            strTgNo = Nothing
                            strTgDate = Nothing
                            strTgBkName = Nothing
                        End If

                        'FS50010
                        strInSQL = strInSQL & "'4',"
                        'FS50020
                        strInSQL = strInSQL & "'" & intLoop & "',"
                        'FS50030
                        strInSQL = strInSQL & "'" & denDate & "',"
                        'FS50040
                        strInSQL = strInSQL & "'" & denDate & "',"
                        'FS50050
                        strInSQL = strInSQL & lngCurDenNo & ","
                        'FS50060
                        strInSQL = strInSQL & lngLoop & ","
                        'FS50070
                        strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "',"
                        'FS50080
                        strInSQL = strInSQL & "'000',"
                        'FS50090
                        strInSQL = strInSQL & "'000',"
                        'FS50100
                        strInSQL = strInSQL & "'000',"
                        'FS50110
                        strInSQL = strInSQL & "'000',"
                        'FS50120
                        strInSQL = strInSQL & "'" & spaceSet(cvInpData(strTgNo)) & "',"
                        'FS50130
                        strInSQL = strInSQL & "'" & "000" & "',"
                        'FS50140
                        strInSQL = strInSQL & "'" & setChar(cvInpData(strTgBkName)) & "',"
                        'FS50150
                        strInSQL = strInSQL & "'  ',"
                        'FS50160
                        strInSQL = strInSQL & "'  ',"
                        'FS50170
                        strInSQL = strInSQL & "'0',"
                        'FS50180
                        strInSQL = strInSQL & lngSiZeiM & ","
                        'FS50190
                        strInSQL = strInSQL & lngSiZeiM & ","
                        'FS50200
                        strInSQL = strInSQL & CStr(CLng(frmInpDen.harPage.Controls("harKin" & intLoop).Text)) & ","
                        'FS50210
                        strInSQL = strInSQL & lngSiZeiM & ","
                        'FS50220
                        strInSQL = strInSQL & lngSiZeiM & ","
                        'FS50230
                        strInSQL = strInSQL & "'" & setChar(cvInpData(frmInpDen.harPage.Controls("harBikoh" & intLoop).Text)) & "',"
                        'FS50240(CrLF)
                        strInSQL = strInSQL & "'" & setChar(strTgDate) & "',"
                        'FS50250(締め日)
                        strInSQL = strInSQL & "'" & shimeInt(frmInpDen.txtTrShime.Text) & "',"
                        'FS50260
                        strInSQL = strInSQL & "'0',"
                        'FS50270
                        strInSQL = strInSQL & "'" & Date.Today & "');"

                    End If

                    ' This runs for every box, written or not, so the total equals the sum of all
                    ' eight boxes.
                    lngKinM = lngKinM + CLng(frmInpDen.harPage.Controls("harKin" & intLoop).Text)

                Next intLoop

                'SQL文の追加（フッター）
                strInSQL = strInSQL & "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,"
                strInSQL = strInSQL & "FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120,"
                strInSQL = strInSQL & "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,"
                strInSQL = strInSQL & "FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,"
                strInSQL = strInSQL & "FS50270)"
                strInSQL = strInSQL & " values("
                'FS50010
                strInSQL = strInSQL & "'4',"
                'FS50020
                strInSQL = strInSQL & "'" & strCmpVal & "',"
                'FS50030
                strInSQL = strInSQL & "'" & denDate & "',"
                'FS50040
                strInSQL = strInSQL & "'" & denDate & "',"
                'FS50050
                strInSQL = strInSQL & lngCurDenNo & ","
                'FS50060
                strInSQL = strInSQL & "99,"
                'FS50070
                strInSQL = strInSQL & "'" & Replace(Trim(frmInpDen.txtTrCode.Text), "'", "''") & "',"
                'FS50080
                strInSQL = strInSQL & "'000',"
                'FS50090
                strInSQL = strInSQL & "'000',"
                'FS50100
                strInSQL = strInSQL & "'000',"
                'FS50110
                strInSQL = strInSQL & "'000',"
                'FS50120
                strInSQL = strInSQL & "' ',"
                'FS50130
                strInSQL = strInSQL & "'000',"
                'FS50140
                strInSQL = strInSQL & "' ',"
                'FS50150
                strInSQL = strInSQL & "'  ',"
                'FS50160
                strInSQL = strInSQL & "'  ',"
                'FS50170
                strInSQL = strInSQL & "'0',"
                'FS50180
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50190
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50200
                strInSQL = strInSQL & lngKinM & ","
                'FS50210
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50220
                strInSQL = strInSQL & lngSiZeiM & ","
                'FS50230
                strInSQL = strInSQL & "'  ',"
                'FS50240(CrLF)
                strInSQL = strInSQL & "'  ',"
                'FS50250(締め日)
                strInSQL = strInSQL & "'" & shimeInt(frmInpDen.txtTrShime.Text) & "',"
                'FS50260
                strInSQL = strInSQL & "'0',"
                'FS50270
                strInSQL = strInSQL & "'" & Date.Today & "');"

            End If

            'DoEventsを一度かましてタイミングを取る
            Application.DoEvents()

            'SQL文の実行
            DbEngine.BeginTrans()

            ' Each appended statement ends in ';', so the split leaves one empty element at the
            ' end. Example: "delete…;insert…;insert…;" becomes four elements, of which three are
            ' executed.
            execSQL = Split(strInSQL, ";")

            For intLoop = 0 To UBound(execSQL)

                '空の要素が出たらBREAKするコード
                If String.IsNullOrEmpty(execSQL(intLoop)) Then
                    ' The first empty element stops execution, so a statement after two
                    ' consecutive ';' would not run.
                    Exit For
                End If

                Try
                    Db.Execute(execSQL(intLoop))

                Catch ex As Exception
                    ' A failed statement rolls back the transaction opened above and reports the
                    ' error text through errProc.
                    DbEngine.Rollback()
                    errProc("FETCHCLS-insSQL", ex.ToString)

                End Try
            Next

            DbEngine.CommitTrans()

            ' denSearchFlag is False only for a new slip. The caller then receives the next free
            ' number, while a rewrite gets its rows read back instead.
            If Not denSearchFlag Then
                '次の伝票番号
                rs = Db.OpenRecordset(denNoSQL())
                If rs.RecordCount Then
                    rs.MoveFirst()
                    ' denNoSQL is expected to expose denNo. The value + 1 is returned in lngDenNo,
                    ' and -1 signals that no number could be read.
                    lngDenNo = rs.Fields("denNo").Value + 1
                Else
                    lngDenNo = -1
                End If
            Else

                '取引先 >> toriArray
                If intDenSw <= 1 Then

                    ' The partner master for customers is FT10. toriArray receives FT10TYPE
                    ' objects here, and the header code below reads them by FT10 field names.
                    strFrom = "select * from FT10 order by FT10010"

                    rs = Db.OpenRecordset(strFrom)

                    If rs.RecordCount Then

                        rs.MoveFirst()

                        Do While Not rs.EOF
                            Dim FT10TYPE_Obj1 As New FT10TYPE()
                            With FT10TYPE_Obj1
                                .FT10010R = rs.Fields("FT10010").Value
                                .FT10020R = rs.Fields("FT10020").Value
                                .FT10030R = rs.Fields("FT10030").Value
                                .FT10040R = rs.Fields("FT10040").Value
                                .FT10050R = rs.Fields("FT10050").Value
                                .FT10060R = rs.Fields("FT10060").Value
                                .FT10070R = rs.Fields("FT10070").Value
                                .FT10080R = rs.Fields("FT10080").Value
                                .FT10090R = rs.Fields("FT10090").Value
                                .FT10100R = rs.Fields("FT10100").Value
                                .FT10110R = rs.Fields("FT10110").Value
                                .FT10120R = rs.Fields("FT10120").Value
                                .FT10130R = rs.Fields("FT10130").Value
                                .FT10140R = rs.Fields("FT10140").Value
                                .FT10150R = rs.Fields("FT10150").Value
                                .FT10160R = rs.Fields("FT10160").Value
                                .FT10170R = rs.Fields("FT10170").Value
                            End With

                            ' New entries are added after whatever the caller's list already
                            ' holds. toriYC is built from the whole list, so it stays aligned only
                            ' if the caller passed an empty toriArray.
                            toriArray.Add(FT10TYPE_Obj1)
                            rs.MoveNext()
                        Loop
                        'INDEX作成
                        For intLoop = 0 To CInt(toriArray.Count - 1)
                            toriYC.Add(toriArray(intLoop).FT10010R)
                        Next intLoop
                    End If

                    rs.Close()

                    'FS41の読み込み
                    strFrom = Nothing
                    ' FS41 is loaded only on this customer path. For supplier kinds FS41Array is
                    ' left as passed.
                    strFrom = "select * from FS41 order by FS41010"

                    rs = Db.OpenRecordset(strFrom)

                    If rs.RecordCount Then
                        rs.MoveFirst()
                        Do While Not rs.EOF
                            Dim FS41TYPE_Obj1 As New FS41TYPE()
                            With FS41TYPE_Obj1
                                .FS41010R = rs.Fields("FS41010").Value
                                .FS41020R = rs.Fields("FS41020").Value
                                .FS41030R = rs.Fields("FS41030").Value
                            End With

                            FS41Array.Add(FS41TYPE_Obj1)
                            rs.MoveNext()
                        Loop
                    End If

                    rs.Close()

                Else
                    'Siire
                    strFrom = "select * from FS10 order by FS10010"


                    ' The supplier path fills the same toriArray with FS10TYPE objects. The header
                    ' code must therefore use the FS10 field names in the matching branch.
                    rs = Db.OpenRecordset(strFrom)

                    If rs.RecordCount Then
                        rs.MoveFirst()
                        Do While Not rs.EOF

                            Dim FS10TYPE_Obj1 As New FS10TYPE()

                            With FS10TYPE_Obj1
                                .FS10010R = rs.Fields("FS10010").Value
                                .FS10020R = rs.Fields("FS10020").Value
                                .FS10030R = rs.Fields("FS10030").Value
                                .FS10040R = rs.Fields("FS10040").Value
                                .FS10050R = rs.Fields("FS10050").Value
                                .FS10060R = rs.Fields("FS10060").Value
                                .FS10070R = rs.Fields("FS10070").Value
                                .FS10080R = rs.Fields("FS10080").Value
                                .FS10090R = rs.Fields("FS10090").Value
                                .FS10100R = rs.Fields("FS10100").Value
                                .FS10110R = rs.Fields("FS10110").Value
                                .FS10120R = rs.Fields("FS10120").Value
                                .FS10130R = rs.Fields("FS10130").Value
                                .FS10140R = rs.Fields("FS10140").Value
                                .FS10150R = rs.Fields("FS10150").Value
                                .FS10160R = rs.Fields("FS10160").Value
                                .FS10170R = rs.Fields("FS10170").Value
                            End With

                            toriArray.Add(FS10TYPE_Obj1)
                            rs.MoveNext()
                        Loop
                        'INDEX作成
                        For intLoop = 0 To CInt(toriArray.Count - 1)
                            ' The code index for suppliers is built from FS10010, so IndexOf on
                            ' the slip's partner code points into the FS10TYPE entries.
                            toriYC.Add(toriArray(intLoop).FS10010R)
                        Next intLoop

                    End If

                    rs.Close()

                End If

                'リード
                strFrom = Nothing

                ' Rows are read back by intDenSw + 1 and lngCurDenNo. The 99 total row and the
                ' 'zeicode' tax row are excluded, so FS50Array receives only the detail lines.
                strFrom = "select * from FS50 where FS50010 = '" & intDenSw + 1 & "'"
                strFrom = strFrom & " and FS50050 = " & lngCurDenNo
                strFrom = strFrom & " and FS50060 <> " & 99
                strFrom = strFrom & " and FS50120 <> " & "'zeicode'"

                rs = Db.OpenRecordset(strFrom)

                dtArr.Clear()

                If rs.RecordCount Then

                    rs.MoveFirst()

                    Do While Not rs.EOF

                        ' The query has no ORDER BY, so the header comes from whichever row the
                        ' recordset yields first. All rows share the header columns that the
                        ' insert wrote.
                        If denLoop = 1 Then
                            'ヘッダー部分
                            hdTyP.typeKub = rs.Fields("FS50020").Value
                            hdTyP.typeDate = rs.Fields("FS50030").Value
                            hdTyP.typeDenNo = rs.Fields("FS50050").Value
                            hdTyP.typeToriNo = rs.Fields("FS50070").Value

                            ' FS50080 goes into typeTanCode only for the customer kinds. On the
                            ' supplier path hdTyP keeps whatever typeTanCode it already had.
                            If intDenSw <= 1 Then
                                '売上　得意先毎担当者毎
                                'FT10 >> typeToriName
                                lngToriListNo = toriYC.IndexOf(hdTyP.typeToriNo)

                                ' A partner code that is missing from the master is reported, but
                                ' the detail rows are still collected, and the name, address and
                                ' tax fields of hdTyP stay unchanged.
                                If Not lngToriListNo = -1 Then
                                    hdTyP.typeTanCode = rs.Fields("FS50080").Value
                                    hdTyP.typeToriName = toriArray(CInt(lngToriListNo)).FT10060R
                                    hdTyP.typeToriJyu1 = toriArray(CInt(lngToriListNo)).FT10090R
                                    hdTyP.typeToriJyu2 = toriArray(CInt(lngToriListNo)).FT10100R
                                    hdTyP.typeToriShime = toriArray(CInt(lngToriListNo)).FT10140R
                                    hdTyP.typeToriKaisyu = toriArray(CInt(lngToriListNo)).FT10150R
                                    hdTyP.typeToriZei = toriArray(CInt(lngToriListNo)).FT10160R
                                    hdTyP.type金額端数 = toriArray(CInt(lngToriListNo)).FT10030R
                                    hdTyP.type税端数 = toriArray(CInt(lngToriListNo)).FT10040R
                                Else

                                    errProc("FETCHCLS-insSQL", "得意先情報取得に失敗しました")
                                End If

                            Else
                                '仕入先
                                'FS10 >> TYPE
                                lngToriListNo = toriYC.IndexOf(hdTyP.typeToriNo)
                                ' The supplier lookup fills the same header fields from the FS10
                                ' columns with the same numbering as FT10.
                                If Not lngToriListNo = -1 Then

                                    hdTyP.typeToriName = toriArray(CInt(lngToriListNo)).FS10060R
                                    hdTyP.typeToriJyu1 = toriArray(CInt(lngToriListNo)).FS10090R
                                    hdTyP.typeToriJyu2 = toriArray(CInt(lngToriListNo)).FS10100R
                                    hdTyP.typeToriShime = toriArray(CInt(lngToriListNo)).FS10140R
                                    hdTyP.typeToriKaisyu = toriArray(CInt(lngToriListNo)).FS10150R
                                    hdTyP.typeToriZei = toriArray(CInt(lngToriListNo)).FS10160R
                                    hdTyP.type金額端数 = toriArray(CInt(lngToriListNo)).FS10030R
                                    hdTyP.type税端数 = toriArray(CInt(lngToriListNo)).FS10040R
                                Else

                                    errProc("FETCHCLS-insSQL", "仕入先情報取得に失敗しました")
                                End If
                            End If

                        End If

                        '明細データの書き込み
                        'データクラスのインスタンス作成
                        Dim FS50TYPE_Obj3 As New FS50TYPE()

                        ' Each read-back row becomes a new FS50TYPE object appended to the
                        ' caller's FS50Array, in recordset order.
                        With FS50TYPE_Obj3
                            .FS50010R = rs.Fields("FS50010").Value
                            .FS50020R = rs.Fields("FS50020").Value
                            .FS50030R = rs.Fields("FS50030").Value
                            .FS50040R = rs.Fields("FS50040").Value
                            .FS50050R = rs.Fields("FS50050").Value
                            .FS50060R = rs.Fields("FS50060").Value
                            .FS50070R = rs.Fields("FS50070").Value
                            .FS50080R = rs.Fields("FS50080").Value
                            .FS50090R = rs.Fields("FS50090").Value
                            .FS50100R = rs.Fields("FS50100").Value
                            .FS50110R = rs.Fields("FS50110").Value
                            .FS50120R = rs.Fields("FS50120").Value
                            .FS50130R = rs.Fields("FS50130").Value
                            .FS50140R = rs.Fields("FS50140").Value
                            .FS50150R = rs.Fields("FS50150").Value
                            .FS50160R = rs.Fields("FS50160").Value
                            .FS50170R = rs.Fields("FS50170").Value
                            .FS50180R = rs.Fields("FS50180").Value
                            .FS50190R = rs.Fields("FS50190").Value
                            .FS50200R = rs.Fields("FS50200").Value
                            .FS50210R = rs.Fields("FS50210").Value
                            .FS50220R = rs.Fields("FS50220").Value
                            .FS50230R = rs.Fields("FS50230").Value
                            .FS50240R = rs.Fields("FS50240").Value
                            .FS50250R = rs.Fields("FS50250").Value
                            .FS50260R = rs.Fields("FS50260").Value
                            .FS50270R = rs.Fields("FS50270").Value
                        End With

                        '１行の追加
                        FS50Array.Add(FS50TYPE_Obj3)

                        rs.MoveNext()

                        ' After the first row, denLoop is above 1, so later rows add details only.
                        denLoop = denLoop + 1

                    Loop
                End If

            End If

            rs.Close()

            strInSQL = Nothing
            ' The distinct query has no ORDER BY, so FS50FirstDate takes the FS50040 value of the
            ' first row the recordset returns.
            strInSQL = "select DISTINCT FS50040 from FS50"

            rs = Db.OpenRecordset(strInSQL)

            If rs.RecordCount Then
                rs.MoveFirst()
                ' FS50FirstDate is a shared field, so its new value is visible to other code using
                ' this class after the call.
                FS50FirstDate = rs.Fields("FS50040").Value
            Else
                errProc("FETCHCLS-insSQL", "先頭データ取得に失敗しました")
            End If

            rs.Close()

            ' The database is closed here on the normal path. On the exception path, closeOpenDb
            ' handles it instead.
            Db.Close()

            '使用したオブジェクトの開放
            UnSetClass(rs)
            UnSetClass(Db)

            ' The result is set True again on the normal path.
            insSQL = True

        Catch ex As Exception
            ' Any exception in the method, including conversion errors from the form's text boxes,
            ' closes the database and is rethrown unchanged to the caller.
            closeOpenDb()
            Throw

        End Try

    End Function

End Class
