' Shared DAO helpers on FETCHCLS check and read the password-protected database named by DBNAME(),
' and some of them also change it. Almost every method opens the database, runs one query or scan,
' closes it, and releases the objects through UnSetClass. They reuse the class-level Db and rs
' fields, and each call overwrites them; only tbExist works on a local database object. Results
' come back in different ways: as Boolean flags or counts, as ArrayLists or arrays filled through
' ByRef parameters, or in class-level FC00/FS50 fields. Failures are handled three ways: rethrown
' after closeOpenDb, returned as False, or passed to errProc.
Option Strict Off
Option Explicit On

Imports DAO

Partial Public Class FETCHCLS

    '-----------------------------------------------------------------------------------
    '機能      :ﾌｧｲﾙ物理名がすべて使用可能かをﾁｪｯｸする(FS30030)
    '
    '返り値    :True  -> チェックOK
    '
    '機能説明  :
    '
    '備考      :
    '-----------------------------------------------------------------------------------
    Public Shared Function chkSyName() As Boolean
        Dim strTmp As String
        Dim strSQL As String = Nothing
        Dim strW As String = Nothing
        Dim names As New ArrayList

        Try
            chkSyName = True

            ' A name that contains any of these characters is rejected. For example, "売上/月"
            ' contains "/", so the result becomes False and the inner scan stops.
            Dim strNG() As String = New String() {":", "\", "/", "?", "*", "[", "]"}

            strSQL = "select * from FS30"
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            ' Every FS30 row is examined, as in chkSyCode; with no rows the result stays True.
            If rs.RecordCount <> 0 Then
                rs.MoveFirst()

                ' The loop condition also checks the result, so scanning ends at the first
                ' rejected row and later rows are never read.
                Do Until rs.EOF Or chkSyName = False
                    strW = CStr(rs.Fields("FS30030").Value)
                    For Each strTmp In strNG
                        If InStr(strW, strTmp) > 0 Then
                            chkSyName = False
                            Exit For
                        End If
                    Next strTmp
                    ' A sheet name has at most 31 characters and names one sheet only.
                    If Len(strW) > 31 Or names.Contains(UCase(strW)) Then chkSyName = False
                    ' Names are stored in upper case, so "Sheet1" and "SHEET1" count as
                    ' duplicates. Each name is added only after the check, so a row is never
                    ' compared with itself.
                    names.Add(UCase(strW))
                    rs.MoveNext()
                Loop
            End If

            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)
        Catch ex As System.Exception
            closeOpenDb()
            Throw
        End Try
    End Function

    '-----------------------------------------------------------------------------------
    '機能      :rsの内容を確認する
    '
    '返り値    :対象データ個数
    '
    '機能説明  :
    '
    '備考      :
    '-----------------------------------------------------------------------------------
    Public Shared Function lngDataCnt(ByVal strSQL As String) As Long
        ' The count comes from walking every row, because DAO RecordCount is only reliable for
        ' emptiness until the last row has been visited. For a query that returns 3 rows, the
        ' result is 3; for no rows it is 0.
        lngDataCnt = 0

        Try

            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)

            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                Do Until rs.EOF = True
                    lngDataCnt = lngDataCnt + 1
                    rs.MoveNext()
                Loop
            End If

            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)

            Return lngDataCnt

        Catch ex As System.Exception
            closeOpenDb()
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills meiData with one (month, kensu) pair per row of strSQL, so the query must return those
    ''' two columns. The return value is CLng of a Boolean: -1 when rows were found and 0 when none
    ''' were. It is not a row count. With no rows, meiData is left untouched.
    ''' </summary>
    Public Shared Function meiDataCnt(ByVal strSQL As String, ByRef meiData(,) As Object) As Long
        Dim bolRtn As Boolean
        Dim i As Integer = 0

        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)

            If rs.RecordCount <> 0 Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                rs.MoveFirst()
                Do Until rs.EOF = True
                    ' The array grows by one row each time. ReDim Preserve can only resize the
                    ' last dimension, so a new (i+1)-row array is allocated and the earlier rows
                    ' are copied into it. On the third row, i=2: a 3x2 array is built, rows 0 and
                    ' 1 are copied, and row 2 is then written.
                    Dim meiTmp(i, 1) As Object
                    For k As Integer = 0 To i - 1
                        meiTmp(k, 0) = meiData(k, 0)
                        meiTmp(k, 1) = meiData(k, 1)
                    Next k
                    meiData = meiTmp
                    meiData(i, 0) = rs.Fields("month").Value
                    meiData(i, 1) = rs.Fields("kensu").Value
                    i = i + 1
                    rs.MoveNext()
                Loop

                bolRtn = True
            Else
                bolRtn = False
            End If

            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)

            Return CLng(bolRtn)

        Catch ex As System.Exception
            closeOpenDb()
            Throw
        Finally
            ' The cursor is reset in every case, including when the wait cursor was never set
            ' because there were no rows.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Uses its own database object, dbChk, so the shared Db and rs are not disturbed. The result
    ''' stays False unless a matching table is found. dbChk is opened before the Try, so a failure
    ''' to open propagates without the Finally block.
    ''' </summary>
    Public Shared Function tbExist(ByVal tbName As String) As Boolean
        'テーブルの存在チェック
        'テーブル名を指定する
        'テーブルが存在しないときFalse

        Dim dbChk As DAO.Database = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
        Dim tb As DAO.TableDef = New DAO.TableDef

        Try

            For Each tb In dbChk.TableDefs
                ' A nonzero Attributes value marks system and linked tables, so only local user
                ' tables can match the name.
                If tb.Attributes <> 0 Then 'システムテーブル・リンクテーブルは除外する
                    ' 何もしない
                ElseIf tb.Name = tbName Then
                    tbExist = True
                    Exit For
                End If
            Next

            Return tbExist
        Catch ex As Exception
            Throw
        Finally
            dbChk.Close()
        End Try
    End Function

    '-----------------------------------------------------------------------------------
    '機能      :FS50の月間金額の桁数がFS30の数量・金額処理区分とあっているか確認
    '
    '返り値    :合っている　True  合っていない　False
    '
    '機能説明  :
    '
    '備考      :
    '-----------------------------------------------------------------------------------
    Public Shared Function FS50Typ() As Boolean
        ' Finds the FS50180 field in FS50's field list and reports False when it is Single
        ' (dbSingle). It reports True for any other type. If the field is missing, the result
        ' keeps its default of False. FC00UPD is the method that switches this column between
        ' integer and single.
        Dim i As Integer = 0
        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset("FS50", RecordsetTypeEnum.dbOpenDynaset)
            For i = 0 To rs.Fields.Count - 1
                If rs.Fields(i).Name = "FS50180" Then
                    If rs.Fields(i).Type = DAO.DataTypeEnum.dbSingle Then
                        '単精度の場合
                        FS50Typ = False
                    Else
                        FS50Typ = True
                    End If
                    Exit For
                End If
            Next
            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)
        Catch ex As System.Exception
            closeOpenDb()
            Throw
        End Try
    End Function

    ''' <summary>
    '''     郵便番号のデータがすでに存在しているかを検索
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function zipFETCH(ByVal strZipCode As String, _
                                    ByRef zipDataR As ArrayList) As Boolean
        Dim strSQL As String = Nothing
        Dim zipRow As zipData
        Dim bolRtn As Boolean
        Dim qdZip As DAO.QueryDef

        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            ' The zip code is passed as a query parameter rather than built into the SQL text. An
            ' unnamed QueryDef is temporary and is not saved in the database.
            strSQL = "PARAMETERS pZipCode Text; select * from ziptb where zipcode = pZipCode"

            qdZip = Db.CreateQueryDef("", strSQL)
            qdZip.Parameters("pZipCode").Value = strZipCode
            rs = qdZip.OpenRecordset()

            ' Rows are appended to zipDataR without clearing it first, so items the caller already
            ' added remain in the list.
            If rs.RecordCount = 0 Then
                bolRtn = False
            Else
                rs.MoveFirst()
                Do Until rs.EOF = True
                    zipRow = New zipData
                    With zipRow
                        .zipCode = rs.Fields("zipCode").Value
                        .kenName = rs.Fields("kenName").Value
                        .shiname = rs.Fields("shiname").Value
                        .choName = rs.Fields("choName").Value
                    End With

                    zipDataR.Add(zipRow)

                    rs.MoveNext()
                Loop

                bolRtn = True
            End If

            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)

            Return (bolRtn)

        Catch ex As System.Exception
            closeOpenDb()
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' strSQL is supplied by the caller and must return a strName column. Each row becomes one
    ''' zipTyp appended to zipTypR, which is not cleared first. Errors return False after
    ''' closeOpenDb.
    ''' </summary>
    Public Shared Function zipName(ByVal strSQL As String, _
                                   ByRef zipTypR As ArrayList) As Boolean
        Dim typItem As zipTyp
        Dim bolRtn As Boolean

        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                Do Until rs.EOF = True
                    typItem = New zipTyp
                    With typItem
                        .strName = rs.Fields("strName").Value
                    End With

                    zipTypR.Add(typItem)

                    rs.MoveNext()
                Loop

                bolRtn = True
            Else
                bolRtn = False
            End If

            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)

            Return (bolRtn)

        Catch ex As System.Exception
            closeOpenDb()
            Return (False)
        End Try

    End Function

    ''' <summary>
    ''' Same row mapping as zipFETCH, but the caller supplies the whole SQL. It must return zipCode,
    ''' kenName, shiname and choName columns.
    ''' </summary>
    Public Shared Function zipDataSearch(ByVal strSQL As String, _
                                         ByRef zipDataR As ArrayList) As Boolean
        Dim zipRow As zipData
        Dim bolRtn As Boolean
        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            If rs.RecordCount = 0 Then
                bolRtn = False

            Else

                rs.MoveFirst()
                Do Until rs.EOF = True
                    zipRow = New zipData
                    With zipRow
                        .zipCode = rs.Fields("zipCode").Value
                        .kenName = rs.Fields("kenName").Value
                        .shiname = rs.Fields("shiname").Value
                        .choName = rs.Fields("choName").Value
                    End With

                    zipDataR.Add(zipRow)

                    rs.MoveNext()
                Loop

                bolRtn = True
            End If


            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)

            Return (bolRtn)

        Catch ex As System.Exception
            closeOpenDb()
            Return (False)
        End Try

    End Function

    ''' <summary>
    ''' strSQL must hold exactly two statements separated by ";". The first runs inside a
    ''' transaction. The second must return a DenNo column, and its first row is stored in lngDenNo.
    ''' Because the text is split on ";", a semicolon inside either statement would shift the
    ''' pieces.
    ''' </summary>
    Public Shared Function 伝票削除SQL(ByVal strSQL As String, ByRef lngDenNo As Long) As Boolean
        Dim strSQLs() As String = New String() {} 'S4b_DNO→DenNoに変更
        Dim i As Integer = 0

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())

            Call DbEngine.BeginTrans()

            strSQLs = Split(strSQL, ";")
            '削除処理
            Try
                Db.Execute(strSQLs(0))
            Catch ex As Exception
                Call DbEngine.Rollback()
                Call errProc("FETCHCLS-伝票削除SQL", ex.ToString)
            End Try

            Call DbEngine.CommitTrans()

            'S4b_DNO→DenNoに変更
            rs = Db.OpenRecordset(strSQLs(1))

            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                lngDenNo = rs.Fields("DenNo").Value
            Else
                ' -1 signals that the second query returned no row.
                lngDenNo = -1
            End If

            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)

            Return (True)
        Catch ex As Exception
            Call errProc("FETCHCLS-伝票削除SQL", ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' 補正実行（一括削除、差立帳データUPDATE・DELETE）
    ''' </summary>
    ''' <param name="strExistSQL"></param>
    ''' <param name="strSQL"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FC00UPD(ByVal strExistSQL As String,
                                   ByVal strSQL As String, ByVal suryou区分 As String) As Boolean
        ' Runs the ";"-separated statements in strSQL inside one transaction. It then reloads the
        ' FC00 settings row with FC00010 = '1' into the class-level fields and also sets
        ' FS50FirstDate. It returns True on success; other errors go to errProc and give False.
        Dim strSQLs() As String = New String() {}
        Dim i As Integer = 0
        Dim strTEKI As String = Nothing
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())

            'B20
            rs = Db.OpenRecordset(strExistSQL)
            ' The column change is appended only when strExistSQL returns no rows. suryou区分 "0"
            ' makes FS50180 integer; any other value makes it single. strSQL must be empty or end
            ' with ";", or the ALTER would merge into the previous statement.
            If rs.RecordCount = 0 Then
                If suryou区分 = "0" Then
                    '整数リサイズ
                    strSQL = strSQL & "alter table FS50 alter column FS50180 integer;"
                Else
                    '単精度リサイズ
                    strSQL = strSQL & "alter table FS50 alter column FS50180 single;"
                End If
            End If
            rs.Close()

            Call DbEngine.BeginTrans()

            strSQLs = Split(strSQL, ";")

            For i = 0 To UBound(strSQLs)
                '補正・削除処理
                If String.IsNullOrEmpty(strSQLs(i)) Then Exit For

                Try
                    Db.Execute(strSQLs(i))
                Catch ex As Exception
                    Call DbEngine.Rollback()
                    Call errProc("FETCHCLS-FC00UPD", ex.ToString)
                End Try
            Next i

            Call DbEngine.CommitTrans()

            strTEKI = "select * from FC00 where FC00010 = '1'"

            rs = Db.OpenRecordset(strTEKI)

            ' If there is no matching FC00 row, none of the fields are changed, and FS50FirstDate
            ' is not read either.
            If rs.RecordCount <> 0 Then
                '一般用設定
                rs.MoveFirst()
                FC00040Z = rs.Fields("FC00040").Value
                FC00050Z = rs.Fields("FC00050").Value
                FC00060Z = rs.Fields("FC00060").Value
                FC00070R = rs.Fields("FC00070").Value
                FC00080R = rs.Fields("FC00080").Value
                FC00090R = rs.Fields("FC00090").Value
                FC00100R = rs.Fields("FC00100").Value
                FC00110R = rs.Fields("FC00110").Value
                FC00120R = rs.Fields("FC00120").Value
                FC00130R = rs.Fields("FC00130").Value
                FC00140R = rs.Fields("FC00140").Value
                FC00150R = rs.Fields("FC00150").Value
                FC00160R = rs.Fields("FC00160").Value
                FC00170R = rs.Fields("FC00170").Value
                FC00180Z = rs.Fields("FC00180").Value
                FC00190Z = rs.Fields("FC00190").Value
                FC00200Z = rs.Fields("FC00200").Value
                FC00210Z = rs.Fields("FC00210").Value
                FC00220Z = rs.Fields("FC00220").Value
                FC00230Z = rs.Fields("FC00230").Value
                FC00240K = rs.Fields("FC00240").Value

                'N0090163
                FC00250Z = rs.Fields("FC00250").Value
                FC00260Z = rs.Fields("FC00260").Value
                FC00270Z = rs.Fields("FC00270").Value
                FC00280Z = rs.Fields("FC00280").Value
                FC00290Z = rs.Fields("FC00290").Value
                FC00300Z = rs.Fields("FC00300").Value
                FC00310Z = rs.Fields("FC00310").Value
                FC00320Z = rs.Fields("FC00320").Value

                rs.Close()
                strTEKI = Nothing
                ' FS50FirstDate takes FS50040 from the first row this DISTINCT query returns. Any
                ' later values are ignored.
                strTEKI = "select DISTINCT FS50040 from FS50"
                rs = Db.OpenRecordset(strTEKI)
                If rs.RecordCount <> 0 Then
                    ' N10096
                    rs.MoveFirst()
                    FS50FirstDate = rs.Fields("FS50040").Value
                End If
            End If

            ' This closes whichever recordset is still open: the FS50 one when an FC00 row was
            ' found, otherwise the FC00 one.
            rs.Close()
            Db.Close()

            UnSetClass(rs)
            UnSetClass(Db)

            Return (True)
        Catch ex As Exception
            Call errProc("FETCHCLS-FC00UPD", ex.ToString)
        End Try
    End Function

End Class
