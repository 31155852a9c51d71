' Reads stock-count rows from the FZ60 table and code-and-name lists through DbEngine recordsets,
' and copies the values into ArrayLists supplied by the caller. FZ60Set, FZ60TG and FZ60TANKA
' select FZ60 rows by date and by code, then write their values onto the caller's entries whose
' zaiCode matches FZ60020R. The other fetchers each run a caller-built query, clear the target
' list, add one object per row, close and release the recordset and database, and return whether
' any row was read. Db and rs are not declared locally, so every fetcher here reuses the same two
' references, and each call must finish before the next one opens them. On any error, each fetcher
' calls closeOpenDb and rethrows.
Option Strict Off
Option Explicit On

Partial Public Class FETCHCLS

    ''' <summary>
    ''' Finds the latest FZ60 date before inpDate whose rows have a positive FZ60050R total and
    ''' returns it in tanaDate. It then overwrites zaiTasu on each zaikoArrayList entry whose
    ''' zaiCode matches a row's FZ60020R. It also overwrites zaiTgTanka, but only when FZ60060R is
    ''' non-zero. If no such date exists, it returns False and leaves tanaDate and the list
    ''' unchanged.
    ''' </summary>
    Public Shared Function FZ60Set(ByVal inpDate As String, ByRef zaikoArrayList As ArrayList, _
    ByRef tanaDate As String) As Boolean
        Dim blnExist As Boolean
        Dim blnReturn As Boolean				'戻り値
        Dim minusIndex As Integer
        Dim indexB As Integer
        Dim num As Long
        Dim n As Integer
        'SQL 保存場所
        Dim strSQL As String = Nothing

        Dim FZ60GPArrayList As New ArrayList				'画面表示用
        Dim FZ60GArrayList As New ArrayList				'全件
        Dim FZ60ArrayList As New ArrayList

        indexB = 0
        num = 0
        minusIndex = 0
        n = 0

        Try

            '--------------------------------------------
            '過去の棚残が無いかを確認
            '--------------------------------------------
            If reKi() = True Then		'期中の場合
                ' When reKi() is True, the "before inpDate" test runs in SQL on the stored FZ60010
                ' text, and group by gives one entry per distinct date.
                strSQL = strSQL & "select FZ60010"
                strSQL = strSQL & " from FZ60"
                strSQL = strSQL & " where FZ60010 < '" & Replace(inpDate, "'", "''") & "'"
                strSQL = strSQL & " group by FZ60010"
                blnExist = existFZ60(strSQL, FZ60GPArrayList)
            Else
                ' Otherwise every distinct date is read, and each date is passed through
                ' cnvSeireki before it is compared with inpDate, so the filtering happens here in
                ' code.
                strSQL = "select FZ60010 from FZ60 group by FZ60010"
                If existFZ60(strSQL, FZ60GArrayList) = True Then
                    Dim n2 As Long
                    For n2 = 0 To FZ60GArrayList.Count - 1
                        If cnvSeireki(FZ60GArrayList(n2).FZ60010GP) < inpDate Then
                            Dim FZ60GP As New FZ60GP With {.FZ60010GP = FZ60GArrayList(n2).FZ60010GP}
                            FZ60GPArrayList.Add(FZ60GP)
                            blnExist = True
                        End If
                    Next
                End If
            End If

            ' blnExist keeps its default False when neither branch found an earlier date.
            If blnExist = True Then
                '-----------------------------------------
                '過去の棚残がある場合
                '-----------------------------------------
                indexB = (FZ60GPArrayList.Count - 1)	'最後の日付

                ' Walks from the last collected date back to the first, so the first date whose
                ' rows total above zero is the one accepted.
                For minusIndex = indexB To 0 Step -1 '最後の日付から１件目までループ()
                    strSQL = Nothing
                    ' The date text comes from the database and is embedded without the quote
                    ' doubling used for inpDate.
                    strSQL = "select * from FZ60 where FZ60010 = '" & _
                        FZ60GPArrayList(minusIndex).FZ60010GP & "'"
                    ' The total is reset for each candidate date, so it covers only the rows just
                    ' fetched for that date.
                    num = 0
                    If fetchFZ60(strSQL, FZ60ArrayList) = True Then
                        For n = 0 To FZ60ArrayList.Count - 1
                            num = num + FZ60ArrayList(n).FZ60050R
                        Next
                        ' Example: if the last date's rows sum to 0 and the date before it sums to
                        ' 5, the last date is rejected and the earlier one is accepted. Because of
                        ' the Exit For, FZ60ArrayList still holds the accepted date's rows, and
                        ' the copy below relies on that.
                        If num > 0& And cnvSeireki(FZ60ArrayList(0).FZ60010R) < inpDate Then
                            ' tanaDate receives the raw FZ60010R of the first row, not the
                            ' cnvSeireki-converted form used in the comparison.
                            tanaDate = FZ60ArrayList(0).FZ60010R
                            blnReturn = True
                            Exit For
                        End If
                    End If
                Next
                ' When no date was accepted, zaikoArrayList is left untouched and False is
                ' returned.
                If Not blnReturn Then
                    Exit Try
                End If
                Cursor.Current = Cursors.WaitCursor

                ' Builds a list of zaiCode values in the same order as zaikoArrayList, so IndexOf
                ' returns the position of the entry to update. If a code appears twice, only its
                ' first entry is updated.
                Dim LastTanaZaiCodeArrayL As New ArrayList

                Dim retZaiCode As Long
                Dim zaiCodeIndex As Long
                zaiCodeIndex = 0
                For zaiCodeIndex = 0 To zaikoArrayList.Count - 1
                    LastTanaZaiCodeArrayL.Add(zaikoArrayList.Item(zaiCodeIndex).zaiCode)
                Next

                ' minusIndex is reused here as a forward index over the accepted date's rows.
                For minusIndex = 0 To FZ60ArrayList.Count - 1

                    ' IndexOf matches with Equals, so FZ60020R and zaiCode must hold the same type
                    ' as well as the same value to match.
                    retZaiCode = LastTanaZaiCodeArrayL.IndexOf(FZ60ArrayList(minusIndex).FZ60020R)
                    If retZaiCode <> -1 Then
                        zaikoArrayList.Item(retZaiCode).zaiTasu = FZ60ArrayList(minusIndex).FZ60050R
                        ' A zero FZ60060R keeps the zaiTgTanka the entry already had, whereas
                        ' zaiTasu is always overwritten.
                        If FZ60ArrayList(minusIndex).FZ60060R <> 0 Then
                            zaikoArrayList.Item(retZaiCode).zaiTgTanka = FZ60ArrayList(minusIndex).FZ60060R
                        End If
                    End If

                Next
                Cursor.Current = Cursors.Default
            Else
                '-----------------------------------------
                '過去の棚残が無い場合
                '-----------------------------------------
                blnReturn = False
            End If

        Catch ex As Exception
            ' Rethrows with the original stack trace; the cursor reset above is skipped on this
            ' path.
            Throw
        End Try

        Return blnReturn

    End Function

    '----------------------------------------------
    ' 棚残の読み込み
    '----------------------------------------------
    Public Shared Function FZ60TG(ByVal inpDate As String, ByRef zaikoArrayList As ArrayList) As Boolean

        ' Reads the FZ60 rows for exactly inpDate. When their FZ60050R total is above zero, it
        ' copies FZ60050R into zaiTgTanaSu and FZ60060R into zaiTgTanka on the entries with a
        ' matching zaiCode. Unlike FZ60Set, a zero FZ60060R is copied as well. It returns True
        ' only when the total is positive.
        Dim FZ60ArrayList As New ArrayList

        Dim blnReturn As Boolean				'戻り値
        Dim n As Integer
        Dim indexB As Integer
        Dim num As Long

        'SQL 保存場所
        Dim strSQL As String = Nothing

        num = 0
        n = 0
        indexB = 0

        Try
            strSQL = Nothing

            ' inpDate goes through cnvReki before quoting, and Replace doubles any single quote so
            ' the value cannot end the SQL literal. For example, a'b becomes a''b.
            strSQL = "select * from FZ60 where FZ60010 = '" & _
                Replace(cnvReki(inpDate), "'", "''") & "'"
            num = 0
            If fetchFZ60(strSQL, FZ60ArrayList) = True Then
                For n = 0 To FZ60ArrayList.Count - 1
                    num = num + FZ60ArrayList(n).FZ60050R
                Next
                ' The & suffix makes 0 a Long literal. A total of zero or less leaves blnReturn
                ' False and zaikoArrayList untouched.
                If num > 0& Then
                    blnReturn = True
                    Cursor.Current = Cursors.WaitCursor

                    Dim LastTanaZaiCodeArrayL As New ArrayList

                    Dim retZaiCode As Long
                    Dim zaiCodeIndex As Long
                    zaiCodeIndex = 0
                    For zaiCodeIndex = 0 To zaikoArrayList.Count - 1
                        LastTanaZaiCodeArrayL.Add(zaikoArrayList.Item(zaiCodeIndex).zaiCode)
                    Next

                    For n = 0 To FZ60ArrayList.Count - 1

                        ' Uses the same zaiCode index lookup as FZ60Set, so only the first entry
                        ' with a given code is updated.
                        retZaiCode = LastTanaZaiCodeArrayL.IndexOf(FZ60ArrayList(n).FZ60020R)
                        If retZaiCode <> -1 Then
                            zaikoArrayList.Item(retZaiCode).zaiTgTanaSu = FZ60ArrayList(n).FZ60050R
                            zaikoArrayList.Item(retZaiCode).zaiTgTanka = FZ60ArrayList(n).FZ60060R
                        End If
                    Next

                    Cursor.Current = Cursors.Default
                End If
            End If

        Catch ex As Exception
            Throw
        End Try

        Return blnReturn

    End Function

    '--------------------------------------------
    ' 棚残から単価の読み込み
    '--------------------------------------------
    Public Shared Function FZ60TANKA(ByVal inpDate As String, ByVal syCode As String) As Single

        ' Returns the FZ60060R of the latest FZ60 row for syCode, dated before inpDate, whose
        ' FZ60050R is above zero. If no row qualifies, the function value keeps its Single default
        ' of 0.
        Dim blnReturn As Boolean				'戻り値
        Dim indexB As Integer
        Dim n As Integer
        Dim minusIndex As Integer

        'SQL 保存場所
        Dim strSQL As String = Nothing


        Dim FZ60ArrayList As New ArrayList				'棚残情報
        Dim FZ60GArrayList As New ArrayList				'棚残日付情報
        n = 0
        indexB = 0
        minusIndex = 0

        Try
            If reKi() = True Then		'期中の場合
                ' The SQL branch filters on both date and code, and orders by FZ60010 so the last
                ' element is the latest date.
                strSQL = strSQL & "select *"
                strSQL = strSQL & " from FZ60"
                strSQL = strSQL & " where FZ60010 < '" & Replace(inpDate, "'", "''") & "'"

                strSQL = strSQL & " and FZ60020 = '" & Replace(syCode, "'", "''") & "'"
                strSQL = strSQL & " order by FZ60010"
                blnReturn = fetchFZ60(strSQL, FZ60ArrayList)
            Else
                '--------------------------------------------
                '過去の棚残を読みこみ
                '--------------------------------------------
                strSQL = "select * from FZ60 where FZ60020 = '" & Replace(syCode, "'", "''") & "' order by FZ60010"
                ' In this branch, every row for syCode is fetched in FZ60010 order, and the date
                ' filter runs in code.
                Dim Ind As Long
                Ind = 0
                If fetchFZ60(strSQL, FZ60GArrayList) = True Then

                    '商品コードの棚卸日付が
                    '指定された日付より過去のものだけを抽出
                    For Ind = 0 To FZ60GArrayList.Count - 1
                        ' The And is not short-circuiting, so both tests are evaluated for every
                        ' row. The syCode test repeats the SQL filter.
                        If cnvSeireki(FZ60GArrayList(Ind).FZ60010R) < inpDate _
                        And FZ60GArrayList(Ind).FZ60020R = syCode Then
                            ' Copies each qualifying row into a new FZ60TYPE, so FZ60ArrayList
                            ' holds only rows dated before inpDate, still in fetch order.
                            Dim FZ60 As New FZ60TYPE With {.FZ60010R = FZ60GArrayList(Ind).FZ60010R}
                            With FZ60
                                .FZ60020R = FZ60GArrayList(Ind).FZ60020R
                                .FZ60030R = FZ60GArrayList(Ind).FZ60030R
                                .FZ60040R = FZ60GArrayList(Ind).FZ60040R
                                .FZ60050R = FZ60GArrayList(Ind).FZ60050R
                                .FZ60060R = FZ60GArrayList(Ind).FZ60060R
                                .FZ60070R = FZ60GArrayList(Ind).FZ60070R
                                .FZ60080R = FZ60GArrayList(Ind).FZ60080R
                                .FZ60090R = FZ60GArrayList(Ind).FZ60090R
                            End With
                            FZ60ArrayList.Add(FZ60)
                            blnReturn = True
                        End If
                    Next
                End If
            End If


            If blnReturn = True Then
                '-----------------------------------------
                '過去の棚残があり、商品コードが対象のもの
                '-----------------------------------------
                indexB = (FZ60ArrayList.Count - 1)	'最後の日付

                ' Example: if the qualifying rows have FZ60050R values 4, 2 and 0 in date order,
                ' the 0 row is skipped and the price comes from the row with 2.
                For minusIndex = indexB To 0 Step -1 '最後の日付から１件目までループ()
                    If FZ60ArrayList(minusIndex).FZ60050R > 0 Then
                        '----------------------------------------
                        ' 含む日付であるものがあった場合に単価を取得し、
                        ' そのあと繰返しを抜ける
                        '----------------------------------------
                        FZ60TANKA = FZ60ArrayList(minusIndex).FZ60060R
                        Exit For

                    End If
                Next
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Runs strSQL and collects the FZ60010 column of each row into FZ60GP objects, so the query
    ''' must return a column with that name. It returns True when at least one row was read.
    ''' </summary>
    Public Shared Function existFZ60(ByVal strSQL As String _
                                  , ByRef FZ60GArrayList As ArrayList _
                                  ) As Boolean

        Try
            ' The password is passed in the connect string after ";pwd=". The result is stored in
            ' the non-local Db, which the other fetchers also overwrite.
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            'リストのクリア
            FZ60GArrayList.Clear()
            Dim retValue As Boolean
            ' RecordCount is only compared with zero, which is enough to tell whether any row
            ' exists before the whole set has been traversed.
            If rs.RecordCount() <> 0 Then				'データがある場合
                rs.MoveFirst()
                While Not rs.EOF
                    Dim FZ60GP As New FZ60GP
                    ' A Null FZ60010 makes CStr throw, and that exception goes to the Catch below.
                    FZ60GP.FZ60010GP = CStr(rs.Fields("FZ60010").Value)				'棚卸日付
                    FZ60GArrayList.Add(FZ60GP)
                    rs.MoveNext()
                End While
                retValue = True
            Else
                retValue = False
            End If
            ' The recordset is closed before the database that owns it, and both references are
            ' then passed to UnSetClass.
            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)

            Return retValue

        Catch ex As Exception
            ' Cleanup on failure is delegated to closeOpenDb, because the Close calls above may
            ' not have run.
            closeOpenDb()
            Throw
        End Try

    End Function

    '-----------------------------------------
    ' 納品書のフェッチ
    '-----------------------------------------
    Public Shared Function fetchNpSet(ByVal strSQL As String _
                                      , ByRef npView As ArrayList _
                                      ) As Boolean

        ' Expects the query to return columns named Code and Name, and fills one NpView per row.
        ' The Finally block resets the cursor on every exit, including the Return and a rethrow.
        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            'リストのクリア
            npView.Clear()
            Dim retValue As Boolean
            If rs.RecordCount() <> 0 Then				'データがある場合
                ' The wait cursor is shown only when there are rows to read.
                Cursor.Current = Cursors.WaitCursor
                rs.MoveFirst()
                While Not rs.EOF
                    Dim viewData As New NpView
                    viewData.viewCode = CStr(rs.Fields("Code").Value)				'コード
                    viewData.viewName = CStr(rs.Fields("Name").Value)             '名称
                    npView.Add(viewData)
                    rs.MoveNext()
                End While
                retValue = True
            Else
                retValue = False
            End If
            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)

            Return retValue

        Catch ex As Exception
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

    Public Shared Function uriShiemSet(ByVal strSQL As String _
                                       , ByRef FT10ArrayList As ArrayList _
                                       , Optional ByVal blnNyu As Boolean = False) As Boolean

        ' Fills uriData from FT10 columns the same way uriSet does. When blnNyu is True, FT10150
        ' is stored as read instead of being passed through strYaku.
        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            'リストのクリア
            FT10ArrayList.Clear()
            Dim retValue As Boolean
            If rs.RecordCount() <> 0 Then				'データがある場合
                rs.MoveFirst()
                While Not rs.EOF
                    Dim uriData As New uriData
                    With uriData
                        .uriCode = CStr(rs.Fields("FT10010").Value)				'得意先コード
                        .uriTanCode = CStr(rs.Fields("FT10020").Value)			'担当者コード
                        .uriZh = CStr(rs.Fields("FT10040").Value)				'CD種別
                        .uriName = CStr(rs.Fields("FT10060").Value)				'得意先名
                        .uriZipNo = CStr(rs.Fields("FT10080").Value)			'郵便番号
                        .uriAdr1 = CStr(rs.Fields("FT10090").Value)				'住所1
                        .uriAdr2 = CStr(rs.Fields("FT10100").Value)				'住所2
                        ' CLng rounds fractional values to the nearest even whole number and
                        ' throws on Null.
                        .urizZan = CLng(rs.Fields("FT10170").Value)				'前月残
                        ' A single-space FT10160 is replaced by FC00180Z. Under Option Strict Off,
                        ' this comparison of the field value is late-bound.
                        If rs.Fields("FT10160").Value = " " Then
                            .uriZeikub = FC00180Z
                        Else
                            .uriZeikub = CStr(rs.Fields("FT10160").Value)			'消費税区分
                        End If
                        If blnNyu = False Then
                            .uriYaku = strYaku(CStr(rs.Fields("FT10150").Value))			'略区分
                        Else
                            .uriYaku = CStr(rs.Fields("FT10150").Value)			'略区分
                        End If
                    End With
                    FT10ArrayList.Add(uriData)
                    rs.MoveNext()
                End While
                retValue = True
            Else
                retValue = False
            End If
            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)

            Return retValue

        Catch ex As Exception
            closeOpenDb()
            Throw
        End Try

    End Function

    Public Shared Function kaiShiemSet(ByVal strSQL As String _
                                      , ByRef FS10ArrayList As ArrayList _
                                      , Optional ByVal blnHar As Boolean = False _
                                      ) As Boolean

        ' Same row-to-object mapping as uriShiemSet, but reads FS10 columns into kaiData. blnHar
        ' decides whether FS10150 goes through strYaku.
        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)
            'リストのクリア
            FS10ArrayList.Clear()
            Dim retValue As Boolean
            If rs.RecordCount() <> 0 Then				'データがある場合
                rs.MoveFirst()
                While Not rs.EOF
                    Dim kaiData As New kaiData
                    With kaiData
                        .kaiCode = CStr(rs.Fields("FS10010").Value)					'仕入先コード
                        .kaiTanCode = CStr(rs.Fields("FS10020").Value)				'担当者コード
                        .kaiZh = CStr(rs.Fields("FS10040").Value)					'CD種別
                        .kaiName = CStr(rs.Fields("FS10060").Value)					'仕入先名
                        .kaiZipNo = CStr(rs.Fields("FS10080").Value)				'郵便番号
                        .kaiAdr1 = CStr(rs.Fields("FS10090").Value)					'住所1
                        .kaiAdr2 = CStr(rs.Fields("FS10100").Value)					'住所2
                        .kaizZan = CLng(rs.Fields("FS10170").Value)					'前月残
                        ' A single-space FS10160 is replaced by FC00180Z, as in the FT10 fetchers.
                        If rs.Fields("FS10160").Value = " " Then
                            .kaiZeikub = FC00180Z
                        Else
                            .kaiZeikub = CStr(rs.Fields("FS10160").Value)				'消費税区分
                        End If
                        If blnHar = False Then
                            .kaiYaku = strYaku(CStr(rs.Fields("FS10150").Value))		'略区分
                        Else
                            .kaiYaku = CStr(rs.Fields("FS10150").Value)		'略区分
                        End If

                    End With
                    FS10ArrayList.Add(kaiData)
                    rs.MoveNext()
                End While
                retValue = True
            Else
                retValue = False
            End If
            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)

            Return retValue

        Catch ex As Exception
            closeOpenDb()
            Throw
        End Try

    End Function

    Public Shared Function uriSet(ByVal strSQL As String _
                                  , ByRef FT10ArrayList As ArrayList _
                                   ) As Boolean

        ' Same mapping as uriShiemSet with blnNyu False, so FT10150 always goes through strYaku.
        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            'リストのクリア
            FT10ArrayList.Clear()
            Dim retValue As Boolean
            If rs.RecordCount() <> 0 Then				'データがある場合

                rs.MoveFirst()

                While Not rs.EOF
                    Dim uriData As New uriData
                    With uriData
                        .uriCode = CStr(rs.Fields("FT10010").Value)				'得意先コード
                        .uriTanCode = CStr(rs.Fields("FT10020").Value)			'担当者コード
                        .uriZh = CStr(rs.Fields("FT10040").Value)				'CD種別
                        .uriName = CStr(rs.Fields("FT10060").Value)				'得意先名
                        .uriZipNo = CStr(rs.Fields("FT10080").Value)			'郵便番号
                        .uriAdr1 = CStr(rs.Fields("FT10090").Value)				'住所1
                        .uriAdr2 = CStr(rs.Fields("FT10100").Value)				'住所2
                        .urizZan = CLng(rs.Fields("FT10170").Value)				'前月残
                        If rs.Fields("FT10160").Value = " " Then
                            .uriZeikub = FC00180Z
                        Else
                            .uriZeikub = CStr(rs.Fields("FT10160").Value)			'消費税区分
                        End If
                        .uriYaku = strYaku(CStr(rs.Fields("FT10150").Value))			'略区分
                    End With
                    FT10ArrayList.Add(uriData)
                    rs.MoveNext()
                End While
                retValue = True
            Else
                retValue = False
            End If
            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)

            Return retValue

        Catch ex As Exception
            closeOpenDb()
            Throw
        End Try

    End Function

    Public Shared Function uriageSet(ByVal strSQL As String _
                                   , ByRef FT10ArrayList As ArrayList _
                                    ) As Boolean

        ' Reads only FT10010, FT10020 and FT10060 into tkData. The query still has to return those
        ' three columns by name, or the field lookup throws.
        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            'リストのクリア
            FT10ArrayList.Clear()
            Dim retValue As Boolean
            If rs.RecordCount() <> 0 Then				'データがある場合

                rs.MoveFirst()

                While Not rs.EOF
                    Dim tkData As New tkData

                    tkData.tkCode = CStr(rs.Fields("FT10010").Value)				'得意先コード
                    tkData.tkTanCode = CStr(rs.Fields("FT10020").Value)			'担当者コード

                    tkData.tkName = CStr(rs.Fields("FT10060").Value)				'得意先名

                    FT10ArrayList.Add(tkData)
                    rs.MoveNext()
                End While
                retValue = True
            Else
                retValue = False
            End If
            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)

            Return retValue

        Catch ex As Exception
            closeOpenDb()
            Throw
        End Try

    End Function


End Class
