' Shared stock helpers: delivery-date arithmetic, sheet print setup, creation of FZ60
' stock-history rows for a count month, and the stock list built by cmpZaiko. Option Strict Off is
' needed because the code reads fields from ArrayList items and from the sheet object by late
' binding. cmpZaiko fills the caller's ArrayList in a fixed order: FS30 products through
' FETCHCLS.zaikoSet, then earlier stock through FZ60Set and zaikoSyu, then FS50 slips in a date
' window through zaikoDataSyu. zaikoTanka and cmpDec then work on single entries and amounts. The
' module settings FC00280Z and FC00200Z steer that window and the rounding.
Option Strict Off
Option Explicit On

Partial Module COMMONMDL

    ''' <summary>
    ''' Builds a date from a year, a month and a code in strNyu whose first character is a count of
    ''' months to add and whose last two characters are the day. For example, "105" gives next
    ''' month's 05, and "131" gives next month's last day. If strNyu is not numeric, the result is
    ''' Nothing.
    ''' </summary>
    Public Function dateNyu(ByVal strNen As String, _
                       ByVal strMonth As String, ByVal strNyu As String) As String

        Dim strDate As String = Nothing        'ベース年月日（西暦編集）

        Dim strAfterDate As String = Nothing   '加算した年月日（西暦）

        Dim strAfterDatearr() As String = New String() {}
        '加算した年月日配列

        Dim lastDay As String() = New String() {"31", "28", "31", "30", "31", "30", "31", "31", "30", "31", _
                                     "30", "31"}
        '各月の末日格納

        Dim strRet As String = Nothing  '戻り値

        Try
            '西暦編集
            strDate = cnvSeireki(strNen & sMark & strMonth)

            '入力日があれば入日分、その他月分を加算する

            If IsNumeric(strNyu) Then

                '1桁目を月に変換
                strAfterDate = DateAdd("m", CInt(Left(strNyu, 1)), strDate)

                '年月日分配列格納
                strAfterDatearr = Split(strAfterDate, sMark)

                '月が2月であればこの年は閏年か判断
                If strAfterDatearr(1) = "02" Then
                    ' February's last day comes from leapyear; other months come from lastDay,
                    ' where February's entry is never used.
                    strAfterDatearr(2) = leapyear(strAfterDatearr(0))
                Else
                    ' The month text is turned into a number for the index under Option Strict
                    ' Off; "04" gives index 3, which is "30".
                    strAfterDatearr(2) = lastDay(strAfterDatearr(1) - 1)
                End If

                '年月日に分ける
                strRet = strAfterDatearr(0) & sMark
                strRet = strRet & strAfterDatearr(1) & sMark
                ' Day "31" means the month's end, so a code ending in 31 still gives 30 in April
                ' and 28 or 29 in February.
                If Right(strNyu, 2) = "31" Then
                    strRet = strRet & strAfterDatearr(2)
                Else
                    strRet = strRet & Right(strNyu, 2)
                End If

                strRet = cvR(strRet)

            End If

            '納品日を返す

            dateNyu = strRet

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Sets up a late-bound worksheet for landscape printing, one page wide. The rows in titleRow
    ''' repeat on every page, and the footer reads page/total. With endRow left at 0 the existing
    ''' print area is kept; otherwise the area runs from the first cell to (endRow, endCol).
    ''' </summary>
    Function printSetup(ByVal ws As Object, ByVal titleRow As String, Optional ByVal endRow As Long = 0, Optional ByVal endCol As Long = 0) As Boolean

        Try

            With ws.pageSetup

                If endRow <> 0 Then
                    '印刷範囲設定
                    .PrintArea = ws.Range(ws.Cells(1, 1), _
                                         ws.Cells(endRow, endCol)).Address
                End If

                .Orientation = 2       '印刷向き設定 2=横方向
                ' Zoom must be False, or the FitToPages settings below are ignored.
                .Zoom = False          '印刷拡大率格納 0=自動
                ' False leaves the page count unlimited in height while the width is fixed to one
                ' page.
                .FitToPagesTall = False '用紙に合す縦設定
                .FitToPagesWide = 1     '用紙に合す横設定
                .PrintTitleRows = titleRow '印刷タイトル行設定
                .PrintTitleColumns = ""       '印刷タイトル列設定
                .CenterFooter = "&P/&Nﾍﾟｰｼﾞ"  'フッター中央ページ設定
                'ページ設定戻し
            End With

            printSetup = True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Adds an FZ60 row for tanaDate for each active FS30 product (FS30120 = '1') that has no row
    ''' for that date yet. It returns Nothing when the product query succeeds, or a message when it
    ''' fails.
    ''' </summary>
    Public Function FZ60INS(ByVal tanaDate As String) As String

        Dim ErrMsg As String = Nothing   'エラー文
        Dim strSql As String = Nothing   '処理用ＳＱＬ文格納

        Dim arrFS30 As New ArrayList   '商品データ(FS30)
        Dim arrFZ60 As New ArrayList   '在庫履歴データ(FZ60)
        Dim cntFS30 As Integer = 0     '棚卸データの件数
        Dim sngZaikosu As Single = 0   '棚卸数量格納
        Dim arrFZ60dup As New ArrayList    '在庫履歴データ(重複)
        Dim arrFZ60back As New ArrayList    '在庫履歴データ(遡り)
        '(一覧内で繰り返し)
        Dim blnUp As Boolean       '有無フラグ
        Dim cnt2 As Long = 0          'レコード数計算
        Dim blnRet As Boolean

        Try

            '商品データから商品データ格納
            strSql = strSql & "select * from FS30"
            strSql = strSql & " where FS30120 = '1'"


            '商品データが読み込めたかどうか
            If FETCHCLS.fetchFS30(strSql, arrFS30) Then

                Cursor.Current = Cursors.WaitCursor

                strSql = Nothing
                strSql = strSql & "select * from FZ60"
                strSql = strSql & " where FZ60010 ='"
                strSql = strSql & Replace(tanaDate, "'", "''") & "'"

                blnRet = FETCHCLS.fetchFZ60(strSql, arrFZ60)
                'FZ60を全取得
                Dim arrFZ60all As New ArrayList
                For i As Long = 0 To arrFZ60.Count - 1
                    ' Only the product codes (FZ60020) are kept, so IndexOf below can test whether
                    ' a product already has a row for tanaDate.
                    arrFZ60all.Add(arrFZ60(i).FZ60020R)
                Next
                strSql = Nothing
                strSql = strSql & "select * from FZ60"
                strSql = strSql & " where FZ60010 <'"
                strSql = strSql & Replace(tanaDate, "'", "''") & "'"
                ' This sort places each product's earlier rows in one block, newest first.
                ' arrFZ60dup holds their codes at the same positions as arrFZ60back, so an index
                ' found in one is valid for the other.
                strSql = strSql & " order by FZ60020,FZ60010 DESC"


                If FETCHCLS.fetchFZ60(strSql, arrFZ60back) Then

                    For i As Long = 0 To arrFZ60back.Count - 1

                        arrFZ60dup.Add(arrFZ60back(i).FZ60020R)

                    Next

                End If

                strSql = Nothing

                For i As Integer = 0 To arrFS30.Count - 1
                    Dim idxall2 As Integer = arrFZ60all.IndexOf(arrFS30(i).FS30010R)
                    Dim upflag As Boolean = False
                    If idxall2 = -1 Then

                        '追加する商品かどうか
                        Dim tmpbackIdx As Long = 0   '前月の在庫があればdatebackIdxの添え字格納
                        Dim tmpbackIdx2 As Long = 0   '前々月の在庫があればdatebackIdxの添え字格納
                        ' IndexOf finds the newest earlier row of the product and LastIndexOf its
                        ' oldest; both are -1 if the product has no history.
                        tmpbackIdx2 = arrFZ60dup.IndexOf(arrFS30(i).FS30010R)
                        tmpbackIdx = arrFZ60dup.LastIndexOf(arrFS30(i).FS30010R)
                        'datebackIdxの添え字初期化
                        Dim ckCnt2 As Long = 0
                        If tmpbackIdx2 <> -1 And tmpbackIdx <> -1 Then
                            ' Scans the product's block. As soon as any row has a nonzero FZ60050,
                            ' the stock is taken from the block's first (newest) row, not from the
                            ' row that matched. For example, with a block at 4..6 and a match at
                            ' 6, the FZ60060 of row 4 is used.
                            For ckCnt2 = tmpbackIdx2 To tmpbackIdx
                                '新しい順に来るので
                                '在庫計算があれば
                                If arrFZ60back(ckCnt2).FZ60050R <> 0 Then
                                    sngZaikosu = arrFZ60back(tmpbackIdx2).FZ60060R
                                    upflag = True
                                    Exit For
                                End If
                            Next
                        End If

                        ' Without a matching earlier row, the product's opening stock FS30080 is
                        ' used; each product therefore sets sngZaikosu afresh.
                        If Not upflag Then
                            '初期在庫
                            sngZaikosu = arrFS30(i).FS30080R
                        End If

                        ' Inserts are appended to one string, each ending with ";", and the batch
                        ' runs in a single exeSQL call after the loop.
                        strSql = strSql & "insert into FZ60("
                        strSql = strSql & "FZ60010,"
                        strSql = strSql & "FZ60020,"

                        strSql = strSql & "FZ60030,"
                        strSql = strSql & "FZ60040,"
                        strSql = strSql & "FZ60050,"

                        strSql = strSql & "FZ60060,"
                        strSql = strSql & "FZ60070,"
                        strSql = strSql & "FZ60080"
                        strSql = strSql & ") values("

                        '棚卸年月
                        strSql = strSql & "'" & Replace(tanaDate, "'", "''") & "',"

                        '商品CD
                        strSql = strSql & "'" & Replace(arrFS30(i).FS30010R & "", "'", "''") & "',"

                        '仕入先CD
                        strSql = strSql & "'" & Replace(arrFS30(i).FS30020R & "", "'", "''") & "',"

                        '識別コード
                        strSql = strSql & "'" & Replace(arrFS30(i).FS30110R & "", "'", "''") & "',"

                        '入庫数量
                        strSql = strSql & 0 & ","

                        '在庫数量
                        strSql = strSql & sngZaikosu & ","

                        '単価
                        strSql = strSql & 0 & ","

                        ' FZ60080 gets a single space and FZ60050 and FZ60070 get 0, so only the
                        ' stock quantity carries over from history.
                        strSql = strSql & "' ');"

                    End If

                Next

                ' Runs even if no product needed a row, in which case strSql is still Nothing.
                If Not FETCHCLS.exeSQL(strSql, Nothing, Nothing) Then

                    errProc("COMMONMDL-FZ60INS", "棚卸データ作成に失敗しました")

                End If

                Cursor.Current = Cursors.Default

            Else

                ErrMsg = "商品データが未登録です"

            End If

            FZ60INS = ErrMsg

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns False for an empty stock array and True when it holds at least one entry.
    ''' </summary>
    Public Function blnZaiPrt(ByRef zaikoR() As FETCHCLS.Zaiko) As Boolean

        Dim cnt As Integer = 0    '在庫データ数格納

        Try
            '在庫データ数格納
            cnt = zaikoR.Count - 1

            If cnt < 0 Then
                blnZaiPrt = False
                Exit Function
            End If

            blnZaiPrt = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Maps a slip kind to a label: "1" and "3" give starred outgoing and incoming labels, and "5"
    ''' is split by toriKub "1" or "2". Any other combination returns Nothing.
    ''' </summary>
    Public Function kubName(ByVal denKub As String, _
                             ByVal toriKub As String) As String

        Dim kubs As String = Nothing    '区分名格納

        '入力した項目と伝票区分をスイッチ
        Select Case denKub
            Case "1"
                '出庫*
                kubs = "出庫*"
            Case "3"
                '入庫*
                kubs = "入庫*"
            Case "5"
                '取引区分をさらにスイッチして分類
                Select Case toriKub
                    Case "1"
                        '入庫
                        kubs = "入庫"
                    Case "2"
                        '出庫
                        kubs = "出庫"
                End Select
        End Select

        kubName = kubs

    End Function

    ''' <summary>
    ''' Gives the unit price of entry i: the carried-over count price zaiTgTanka when it is nonzero,
    ''' otherwise zaiTanka.
    ''' </summary>
    Public Function zaikoTanka(ByVal i As Integer, ByRef zaikoArrayList As ArrayList) As Single

        Try
            '繰越棚卸単価が登録されていればそれを採用
            Dim tmpTanka As Single = Nothing
            If zaikoArrayList(i).zaiTgTanka <> 0 Then
                tmpTanka = zaikoArrayList(i).zaiTgTanka
            Else
                tmpTanka = zaikoArrayList(i).zaiTanka
            End If

            zaikoTanka = tmpTanka

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Fills zaikoArrayList with products and their stock movements for the year-month inpDate
    ''' (year and month joined by sMark). It returns False if no products are loaded, or otherwise
    ''' the result of zaikoDataSyu.
    ''' </summary>
    Public Function cmpZaiko(ByVal inpDate As String, ByVal selStart As String, ByVal selEnd As String, ByVal selOrder As String, ByRef zaikoArrayList As ArrayList) As Boolean

        Dim strSql As String = Nothing   '処理用ＳＱＬ文格納

        Dim strStart As String = Nothing   '開始データ
        Dim strEnd As String = Nothing     '終了データ
        Dim strBack As String = Nothing    '遡り日付け

        Dim datearr As Object = New Object()      '日付分配列

        Dim OrderBy() As String   'ORDER BY分

        Dim lastDay As String() = New String() {}

        Try

            cmpZaiko = True

            OrderBy = {"FS30110", "FS30020", "FS30010"}
            ' Unlike the table in dateNyu, February here is always 29.
            lastDay = {"31", "29", "31", "30", "31", "30", "31", "31", "30", "31", "30", "31"}

            'データ取得範囲の計算
            '商品データから商品データ格納(商品計算)
            strSql = strSql & "select * from FS30"

            '一覧全てを表示しない場合
            If frmTana.chkAll.Checked Then

                '出力範囲指定選択されてる場合
                '(すべて以外)
            Else

                '選択位置設定
                If selOrder = "1" Then

                    strSql = strSql & " where FS30110" _
                            & " between"

                ElseIf selOrder = "2" Then

                    strSql = strSql & " where FS30020" _
                            & " between"

                Else
                    'デフォルトは商品にしておく
                    strSql = strSql & " where FS30010" _
                           & " between"
                End If

                strSql = strSql & " '" & Replace(selStart, "'", "''") & "'"
                strSql = strSql & " and "

                strSql = strSql & "'" & Replace(selEnd, "'", "''") & "'"
            End If

            strSql = strSql & " order by"
            ' selOrder must be "1" to "3", because the ORDER BY column comes from this index even
            ' though the WHERE branch above accepts other values.
            strSql = strSql & " " & OrderBy(CInt(selOrder) - 1)
            ' FS30010 is added as a tie-breaker unless it is already the sort column.
            If selOrder <> "3" Then
                strSql = strSql & ",FS30010"
            End If

            If FETCHCLS.zaikoSet(strSql, zaikoArrayList) Then

                '年月分配列
                datearr = Split(inpDate, sMark)

                '前月末在庫格納
                '時点(入力年月指定)
                If FETCHCLS.FZ60Set(cnvSeireki(inpDate), zaikoArrayList, strBack) Then
                    '【計数種類設定】
                    '在庫データ(実在庫)を作成する
                    If FETCHCLS.zaikoSyu(cnvSeireki(inpDate), _
                        cnvSeireki(strBack)) Then
                        '実在庫の開始日と終了日を算出する
                        '開始日の作成(算出)
                        '開始日に関しては、常に前月の末日 + 1 とする
                        If FC00280Z = "31" Then
                            strEnd = DateAdd("m", 1, _
                            cnvSeireki(strBack))
                            strStart = cnvSeireki(inpDate) _
                            & sMark & lastDay(CInt(datearr(1)) - 1)
                        Else
                            strEnd = DateAdd("d", 1, strBack & sMark & FC00280Z)
                            strStart = DateAdd("m", 1, cnvSeireki(inpDate) & sMark & FC00280Z)
                        End If
                    Else
                        '貸出品データの開始日と終了日を算出する
                        '開始日
                        '開始日に関しては、常に指定年月 - 1 (2月なら1/31末)
                        If FC00280Z = "31" Then

                            strEnd = cnvSeireki(inpDate) & sMark & "01"
                            strStart = cnvSeireki(inpDate) _
                                    & sMark & lastDay(CInt(datearr(1)) - 1)
                        Else
                            ' Window for the count month itself: with setting "20" and April, it
                            ' runs from April 21 to May 20.
                            strEnd = DateAdd("d", 1, cnvSeireki(inpDate) _
                                & sMark & FC00280Z)

                            strStart = DateAdd("m", 1, cnvSeireki(inpDate) _
                                & sMark & FC00280Z)
                        End If
                    End If
                    'データの取得準備(伝票)
                    strSql = Nothing

                    '伝票データ(FS50)から出庫・入庫データ格納
                    '履歴明細データ((FS50))

                    '今月分取得用の設定(前月末end日 < x <= start日)
                    strSql = strSql & "select * from FS50"
                    strSql = strSql & " where FS50040 between '"
                    strSql = strSql & Replace(strEnd, "'", "''") & "'"
                    strSql = strSql & " and '"
                    strSql = strSql & Replace(strStart, "'", "''") & "'"
                    ' Slips whose FS50060 equals ToriKubX.denData are left out of every query.
                    strSql = strSql & " and FS50060 <> " & ToriKubX.denData
                    strSql = strSql & " order by FS50120,FS50040,FS50010 DESC,FS50050,FS50060"

                Else

                    ' Without FZ60 history, all slips up to the end of the count month (or its
                    ' cutoff day) are read, so the stock is built from the start.
                    strSql = "select * from FS50"
                    strSql = strSql & " where FS50060 <> " & ToriKubX.denData
                    '各月の1日を取得しないように開始日を設定
                    strSql = strSql & " and FS50040 <= '"
                    If FC00280Z = "31" Then
                        strSql = strSql & Replace(cnvSeireki(inpDate) _
                            & sMark & lastDay(CInt(datearr(1)) - 1), "'", "''") & "'"
                    Else

                        Dim strEnd2 As String = Nothing

                        strEnd2 = cnvSeireki(inpDate) & sMark & FC00280Z
                        strSql = strSql & Replace(strEnd2, "'", "''") & "'"

                    End If

                    '伝票データ(FS50)から出庫・入庫データ格納
                    strSql = strSql & " order by FS50120,FS50040,FS50010 DESC,FS50050,FS50060"

                End If

                '期間内に発生した出庫入庫データを格納する
                cmpZaiko = zaikoDataSyu(cnvSeireki(inpDate), _
                        strSql, zaikoArrayList, False)

            Else

                cmpZaiko = False

                Exit Function

            End If

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Multiplies quantity by price and rounds to a whole amount by FC00200Z: "1" rounds half away
    ''' from zero, "2" rounds up, and "3" cuts off. Any other value returns 0.
    ''' </summary>
    Public Function cmpDec(ByVal sngSu As Single, ByVal sngTanka As Single) As Long

        Dim sngBef As Single = Nothing  '小数点以下含め計算
        Dim sngAft As Long = Nothing  '小数点以下丸め後計算
        Dim str As String = Nothing     '小数点以下何位か格納

        Try

            '少数点以下の処理
            sngBef = sngSu * sngTanka
            str = FC00200Z

            Select Case str
                Case "1"
                    '四捨五入
                    If sngSu > 0 Then
                        '正の場合
                        sngAft = Fix(sngBef + 0.5)
                    Else
                        '負の場合
                        sngAft = Fix(sngBef - 0.5)
                    End If
                Case "2"
                    '切上げ
                    If sngSu > 0 Then
                        '正の場合
                        sngAft = Fix(sngBef + 0.99)
                    Else
                        '負の場合
                        sngAft = Fix(sngBef - 0.99)
                    End If
                Case "3"
                    '切捨て
                    sngAft = Fix(sngBef)
            End Select

            cmpDec = sngAft

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Opens the desktop mail program on strMailAdr and returns True. Process.Start does not wait
    ''' for the program, so the cursor is reset at once.
    ''' </summary>
    Public Function runMail(ByVal strMailAdr As String) As Boolean

        Try
            Cursor.Current = Cursors.WaitCursor

            ' xdg-open hands the mailto link to the desktop's mail program with the address filled
            ' in (Mono cannot open a URL by itself).
            System.Diagnostics.Process.Start("xdg-open", "mailto:" & strMailAdr)

            Cursor.Current = Cursors.Default

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Clears the four status-bar labels on frmInpDen.
    ''' </summary>
    Public Sub barInit()

        Try

            With frmInpDen
                .ToolStripStatusLabelOp.Text = Nothing
                .ToolStripStatusLabelInfo.Text = Nothing
                .ToolStripStatusLabelCnt.Text = Nothing
                .ToolStripStatusLabelBar.Text = Nothing
            End With

        Catch ex As Exception
            Throw
        End Try

    End Sub

End Module
