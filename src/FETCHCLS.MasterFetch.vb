' Loads the rows of a caller-supplied SQL query into an ArrayList of typed records, with one
' shared method for each record type plus a filtered loader, fetchxyLaf. Every method takes the
' same path: it clears the caller's list, opens the database named by DBNAME() with the password
' from GetPassWord(), and opens a recordset on the SQL. It then copies each row's named columns
' into a new record and closes the recordset and the database. All methods assign the same Db and
' rs variables, so one call must finish before another opens its own recordset; fetchxyLaf relies
' on this by running fetchFS30 to completion first. Each method returns True only when the query
' yielded at least one row, and on any exception it calls closeOpenDb and rethrows.
Partial Public Class FETCHCLS

#Region " FS10TYPE構造体取得 "
    '----------------------------------------------------------------------
    '　機能：FS10TYPE構造体取得
    '　引数：strSQL       ：    (INP)SQL文
    '      ：FS10ArrayList：    (OUT)FS10TYPEデータ配列
    '  返送：取得出来た場合True、それ以外はFalse
    '----------------------------------------------------------------------
    Public Shared Function fetchFS10(ByVal strSQL As String, ByRef FS10ArrayList As ArrayList) As Boolean

        ' Everything from the Clear to the final UnSetClass sits inside the Try, so a failure at
        ' any step, including opening the database, reaches closeOpenDb, and the Finally restores
        ' the cursor.
        Try

            ' The list is passed ByRef, but only its contents change, so the caller must pass an
            ' existing instance. Clearing first means old rows never mix with new ones; an
            ' exception part way through the loop leaves only the rows added so far.
            FS10ArrayList.Clear()                                 'ArrayListを初期化する
            ' This replaces whatever Db held before. A method here must not be called while
            ' another method's recordset is still being read, or that method's Db and rs would be
            ' lost.
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())  'データベースオープン
            ' The columns read below must be present in the SQL result, and the ORDER BY in strSQL
            ' sets the order of the returned list.
            rs = Db.OpenRecordset(strSQL)               'レコードセットオープン
            ' RecordCount serves only as an emptiness test here. The loop below reads until EOF,
            ' so a partial count before MoveLast does not cause rows to be missed.
            If rs.RecordCount <> 0 Then                   '取得データが存在する場合
                ' The wait cursor is shown only when there are rows to copy; the Finally resets it
                ' on every path, including the empty case and exceptions.
                Cursor.Current = Cursors.WaitCursor     'カーソルを砂時計にする

                ' MoveFirst makes the loop start at the first row regardless of where the
                ' recordset was opened.
                rs.MoveFirst()                          '先頭レコードへ移動

                Do Until rs.EOF                         '最後までループ
                    ' The record is declared inside the loop, so each row gets a fresh instance
                    ' and no value from one row carries over into the next.
                    Dim FS10TYPE As New FS10TYPE          '構造体インスタンス作成

                    ' Each Value is an Object and is assigned to a typed member by implicit
                    ' conversion. A column name missing from the result makes the Fields lookup
                    ' throw, which sends control to the catch with a partly filled list.
                    FS10TYPE.FS10010R = rs.Fields("FS10010").Value      '得意先コード
                    FS10TYPE.FS10020R = rs.Fields("FS10020").Value      '得意先名１
                    FS10TYPE.FS10030R = rs.Fields("FS10030").Value      '得意先名２
                    FS10TYPE.FS10040R = rs.Fields("FS10040").Value      '略称
                    FS10TYPE.FS10050R = rs.Fields("FS10050").Value      '略称２
                    FS10TYPE.FS10060R = rs.Fields("FS10060").Value      'フリガナ
                    FS10TYPE.FS10070R = rs.Fields("FS10070").Value      '郵便番号
                    FS10TYPE.FS10080R = rs.Fields("FS10080").Value      'エリア番号
                    FS10TYPE.FS10090R = rs.Fields("FS10090").Value      'センター区分
                    FS10TYPE.FS10100R = rs.Fields("FS10100").Value      '電話番号
                    FS10TYPE.FS10110R = rs.Fields("FS10110").Value      '電話番号（当社入力部分）
                    FS10TYPE.FS10120R = rs.Fields("FS10120").Value      'ＦＡＸ番号
                    FS10TYPE.FS10130R = rs.Fields("FS10130").Value      'ＦＡＸ番号（当社入力部分）
                    FS10TYPE.FS10140R = rs.Fields("FS10140").Value      '住所コード
                    FS10TYPE.FS10150R = rs.Fields("FS10150").Value      '住所１
                    FS10TYPE.FS10160R = rs.Fields("FS10160").Value      '住所２
                    FS10TYPE.FS10170R = rs.Fields("FS10170").Value      '集金区分
                    ' Records are appended in recordset order. For example, three rows give list
                    ' indexes 0, 1 and 2 in the order the query returned them.
                    FS10ArrayList.Add(FS10TYPE)     'ArrayListにデータを追加
                    ' Without MoveNext the loop would never reach EOF and would keep adding the
                    ' same row.
                    rs.MoveNext()                       '次のレコードへ
                Loop

                ' True means at least one record was added to the list.
                fetchFS10 = True                      'FS10TYPEデータを取得出来たのでTrue
            Else
                ' False leaves the list empty, because it was cleared before the query ran.
                fetchFS10 = False                     'FS10TYPEデータを取得出来なかったのでFalse
            End If

            ' The recordset is closed before the database it belongs to, and both Close calls run
            ' only when no exception occurred.
            rs.Close()                              'レコードセットクローズ
            Db.Close()                              'データベースクローズ

            ' This is reached only on the success path; the catch handles cleanup when something
            ' throws earlier.
            UnSetClass(rs)
            UnSetClass(Db)

        Catch oExcept As Exception
            ' The exception is rethrown unchanged, so callers see the original exception and
            ' stack. This method adds only the recordset and database close and the cursor reset.
            closeOpenDb()
            Throw
        Finally
            ' This runs after both normal completion and a rethrown exception, so the wait cursor
            ' never stays on.
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region


#Region " FS30TYPE取得 "
    '----------------------------------------------------------------------
    '　機能：FS30TYPE取得
    '　引数：strSQL       ：    (INP)SQL文
    '      ：FS30ArrayList：    (OUT)FS30TYPEデータ配列
    '  返送：取得出来た場合True、それ以外はFalse
    '----------------------------------------------------------------------
    Public Shared Function fetchFS30(ByVal strSQL As String, ByRef FS30ArrayList As ArrayList) As Boolean

        ' Uses the same open, copy, close sequence as fetchFS10, with the FS30 column set.
        Try

            FS30ArrayList.Clear()                                 'ArrayListを初期化する
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())  'データベースオープン
            rs = Db.OpenRecordset(strSQL)               'レコードセットオープン
            ' An empty result skips the loop and leaves the list empty with a False return.
            If rs.RecordCount <> 0 Then                   '取得データが存在する場合
                Cursor.Current = Cursors.WaitCursor     'カーソルを砂時計にする

                rs.MoveFirst()                          '先頭レコードへ移動

                Do Until rs.EOF                         '最後までループ
                    Dim FS30TYPE As New FS30TYPE          '構造体インスタンス作成

                    ' The code column is the one that fetchxyLaf collects into its lookup list, so
                    ' its type decides what product codes can match there.
                    FS30TYPE.FS30010R = rs.Fields("FS30010").Value      '得意先コード
                    FS30TYPE.FS30020R = rs.Fields("FS30020").Value      '得意先名１
                    FS30TYPE.FS30030R = rs.Fields("FS30030").Value      '得意先名２
                    FS30TYPE.FS30040R = rs.Fields("FS30040").Value      '担当者コード
                    FS30TYPE.FS30050R = rs.Fields("FS30050").Value      '担当者名１
                    FS30TYPE.FS30060R = rs.Fields("FS30060").Value      '担当者名２
                    ' The previous and current stock columns are copied as they are; no totals or
                    ' differences are computed here.
                    FS30TYPE.FS30070R = rs.Fields("FS30070").Value      '前回倉庫在庫
                    FS30TYPE.FS30080R = rs.Fields("FS30080").Value      '今回倉庫在庫
                    FS30TYPE.FS30090R = rs.Fields("FS30090").Value      '前回サービス在庫
                    FS30TYPE.FS30100R = rs.Fields("FS30100").Value      '今回サービス在庫
                    FS30TYPE.FS30110R = rs.Fields("FS30110").Value      '前回移動在庫
                    FS30TYPE.FS30120R = rs.Fields("FS30120").Value      '今回移動在庫
                    FS30TYPE.FS30130R = rs.Fields("FS30130").Value      '今回在庫
                    FS30ArrayList.Add(FS30TYPE)     'ArrayListにデータを追加
                    rs.MoveNext()                       '次のレコードへ
                Loop

                ' True is returned whenever the query produced rows, regardless of their contents.
                fetchFS30 = True                      'FS30TYPEデータを取得出来たのでTrue
            Else
                fetchFS30 = False                     'FS30TYPEデータを取得出来なかったのでFalse
            End If

            rs.Close()                              'レコードセットクローズ
            Db.Close()                              'データベースクローズ

            UnSetClass(rs)
            UnSetClass(Db)

        Catch oExcept As Exception
            ' The Close calls in the Try are skipped when an exception occurs, so closeOpenDb is
            ' left to deal with the open database and recordset before the exception is rethrown.
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region


#Region " FS40TYPE構造体取得 "
    '----------------------------------------------------------------------
    '　機能：FS40TYPE構造体取得
    '　引数：strSQL       ：    (INP)SQL文
    '      ：FS40ArrayList：    (OUT)FS40TYPEデータ配列
    '  返送：取得出来た場合True、それ以外はFalse
    '----------------------------------------------------------------------
    Public Shared Function fetchFS40(ByVal strSQL As String, ByRef FS40ArrayList As ArrayList) As Boolean

        ' Uses the same pattern with only two columns per row.
        Try

            FS40ArrayList.Clear()                                 'ArrayListを初期化する
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())  'データベースオープン
            rs = Db.OpenRecordset(strSQL)               'レコードセットオープン
            If rs.RecordCount <> 0 Then                   '取得データが存在する場合
                Cursor.Current = Cursors.WaitCursor     'カーソルを砂時計にする

                rs.MoveFirst()                          '先頭レコードへ移動

                Do Until rs.EOF                         '最後までループ
                    Dim FS40TYPE As New FS40TYPE          '構造体インスタンス作成

                    ' The SQL must select both FS40010 and FS40020, or the Fields lookup throws
                    ' and no list is returned.
                    FS40TYPE.FS40010R = rs.Fields("FS40010").Value      '金種コード
                    FS40TYPE.FS40020R = rs.Fields("FS40020").Value      '金種名称
                    FS40ArrayList.Add(FS40TYPE)     'ArrayListにデータを追加
                    rs.MoveNext()                       '次のレコードへ
                Loop

                fetchFS40 = True                      'FS40TYPEデータを取得出来たのでTrue
            Else
                ' With no rows the list stays empty and False is returned.
                fetchFS40 = False                     'FS40TYPEデータを取得出来なかったのでFalse
            End If

            rs.Close()                              'レコードセットクローズ
            Db.Close()                              'データベースクローズ

            UnSetClass(rs)
            UnSetClass(Db)

        Catch oExcept As Exception
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region


#Region " FS41TYPE構造体取得 "
    '----------------------------------------------------------------------
    '　機能：FS41TYPE構造体取得
    '　引数：strSQL       ：    (INP)SQL文
    '      ：FS41ArrayList：    (OUT)FS41TYPEデータ配列
    '  返送：取得出来た場合True、それ以外はFalse
    '----------------------------------------------------------------------
    Public Shared Function fetchFS41(ByVal strSQL As String, ByRef FS41ArrayList As ArrayList) As Boolean

        ' Uses the same pattern with three columns per row.
        Try

            FS41ArrayList.Clear()                                 'ArrayListを初期化する
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())  'データベースオープン
            rs = Db.OpenRecordset(strSQL)               'レコードセットオープン
            If rs.RecordCount <> 0 Then                   '取得データが存在する場合
                Cursor.Current = Cursors.WaitCursor     'カーソルを砂時計にする

                rs.MoveFirst()                          '先頭レコードへ移動

                Do Until rs.EOF                         '最後までループ
                    Dim FS41TYPE As New FS41TYPE          '構造体インスタンス作成

                    ' Each row fills FS41010 to FS41030 in turn; any failed conversion or missing
                    ' column ends the loop through the catch.
                    FS41TYPE.FS41010R = rs.Fields("FS41010").Value      '単位コード
                    FS41TYPE.FS41020R = rs.Fields("FS41020").Value      '単位名
                    FS41TYPE.FS41030R = rs.Fields("FS41030").Value      '参照略称
                    FS41ArrayList.Add(FS41TYPE)     'ArrayListにデータを追加
                    rs.MoveNext()                       '次のレコードへ
                Loop

                fetchFS41 = True                      'FS41TYPEデータを取得出来たのでTrue
            Else
                fetchFS41 = False                     'FS41TYPEデータを取得出来なかったのでFalse
            End If

            rs.Close()                              'レコードセットクローズ
            Db.Close()                              'データベースクローズ

            UnSetClass(rs)
            UnSetClass(Db)

        Catch oExcept As Exception
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region


#Region " FS411TYPE構造体取得 "
    '----------------------------------------------------------------------
    '　機能：FS411TYPE構造体取得
    '　引数：strSQL       ：    (INP)SQL文
    '      ：FS411ArrayList：    (OUT)FS411TYPEデータ配列
    '  返送：取得出来た場合True、それ以外はFalse
    '----------------------------------------------------------------------
    Public Shared Function fetchFS411(ByVal strSQL As String, ByRef FS411ArrayList As ArrayList) As Boolean
        ' marker is declared here but never assigned or read in this method.
        Dim marker As Long = 0
        Try

            FS411ArrayList.Clear()                                 'ArrayListを初期化する
            ' This opens a new database connection for this call and replaces any previous Db.
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())  'データベースオープン
            rs = Db.OpenRecordset(strSQL)               'レコードセットオープン
            If rs.RecordCount <> 0 Then                   '取得データが存在する場合
                Cursor.Current = Cursors.WaitCursor     'カーソルを砂時計にする

                rs.MoveFirst()                          '先頭レコードへ移動

                Do Until rs.EOF                         '最後までループ
                    Dim FS411TYPE As New FS411TYPE          '構造体インスタンス作成

                    FS411TYPE.FS411010R = rs.Fields("FS411010").Value      'コード
                    FS411TYPE.FS411020R = rs.Fields("FS411020").Value      '社員名
                    FS411TYPE.FS411030R = rs.Fields("FS411030").Value      'フリガナ
                    ' Both birth date columns are copied separately as stored; neither is derived
                    ' from the other here.
                    FS411TYPE.FS411040R = rs.Fields("FS411040").Value      '生年月日（西暦）
                    FS411TYPE.FS411050R = rs.Fields("FS411050").Value      '生年月日（和暦）
                    FS411ArrayList.Add(FS411TYPE)     'ArrayListにデータを追加
                    rs.MoveNext()                       '次のレコードへ
                Loop

                fetchFS411 = True                      'FS411TYPEデータを取得出来たのでTrue
            Else
                fetchFS411 = False                     'FS411TYPEデータを取得出来なかったのでFalse
            End If

            rs.Close()                              'レコードセットクローズ
            Db.Close()                              'データベースクローズ

            UnSetClass(rs)
            UnSetClass(Db)

        Catch oExcept As Exception
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region


#Region " FS42TYPE構造体取得 "
    '----------------------------------------------------------------------
    '　機能：FS42TYPE構造体取得
    '　引数：strSQL       ：    (INP)SQL文
    '      ：FS42ArrayList：    (OUT)FS42TYPEデータ配列
    '  返送：取得出来た場合True、それ以外はFalse
    '----------------------------------------------------------------------
    Public Shared Function fetchFS42(ByVal strSQL As String, ByRef FS42ArrayList As ArrayList) As Boolean

        ' Uses the same pattern with a single column per row.
        Try

            FS42ArrayList.Clear()                                 'ArrayListを初期化する
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())  'データベースオープン
            rs = Db.OpenRecordset(strSQL)               'レコードセットオープン
            If rs.RecordCount <> 0 Then                   '取得データが存在する場合
                Cursor.Current = Cursors.WaitCursor     'カーソルを砂時計にする

                rs.MoveFirst()                          '先頭レコードへ移動

                Do Until rs.EOF                         '最後までループ
                    Dim FS42TYPE As New FS42TYPE          '構造体インスタンス作成

                    ' Only FS42010 is read, so the SQL may return other columns, but it must
                    ' include this one.
                    FS42TYPE.FS42010R = rs.Fields("FS42010").Value      '倉庫コード
                    FS42ArrayList.Add(FS42TYPE)     'ArrayListにデータを追加
                    rs.MoveNext()                       '次のレコードへ
                Loop

                fetchFS42 = True                      'FS42TYPEデータを取得出来たのでTrue
            Else
                fetchFS42 = False                     'FS42TYPEデータを取得出来なかったのでFalse
            End If

            rs.Close()                              'レコードセットクローズ
            Db.Close()                              'データベースクローズ

            UnSetClass(rs)
            UnSetClass(Db)

        Catch oExcept As Exception
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region

#Region " FT47TYPE構造体取得 "
    '----------------------------------------------------------------------
    '　機能：FT47TYPE構造体取得
    '　引数：strSQL       ：    (INP)SQL文
    '      ：FT47ArrayList：    (OUT)FT47TYPEデータ配列
    '  返送：取得出来た場合True、それ以外はFalse
    '----------------------------------------------------------------------
    Public Shared Function fetchFT47(ByVal strSQL As String, ByRef FT47ArrayList As ArrayList) As Boolean

        ' Uses the same pattern on the FT47 columns. fetchxyLaf reads the same column names
        ' directly when fetchSw is "frmUriSyohin".
        Try

            FT47ArrayList.Clear()                                 'ArrayListを初期化する
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())  'データベースオープン
            rs = Db.OpenRecordset(strSQL)               'レコードセットオープン
            If rs.RecordCount <> 0 Then                   '取得データが存在する場合
                Cursor.Current = Cursors.WaitCursor     'カーソルを砂時計にする

                rs.MoveFirst()                          '先頭レコードへ移動

                Do Until rs.EOF                         '最後までループ
                    Dim FT47TYPE As New FT47TYPE          '構造体インスタンス作成

                    ' All five FT47 columns are copied here, including FT47050, which fetchxyLaf
                    ' does not read.
                    FT47TYPE.FT47010R = rs.Fields("FT47010").Value      '得意先コード
                    FT47TYPE.FT47020R = rs.Fields("FT47020").Value      '商品コード
                    FT47TYPE.FT47030R = rs.Fields("FT47030").Value      '分類コード
                    FT47TYPE.FT47040R = rs.Fields("FT47040").Value      '単価
                    FT47TYPE.FT47050R = rs.Fields("FT47050").Value      '納品書備考
                    FT47ArrayList.Add(FT47TYPE)     'ArrayListにデータを追加
                    rs.MoveNext()                       '次のレコードへ
                Loop

                fetchFT47 = True                      'FT47TYPEデータを取得出来たのでTrue
            Else
                fetchFT47 = False                     'FT47TYPEデータを取得出来なかったのでFalse
            End If

            rs.Close()                              'レコードセットクローズ
            Db.Close()                              'データベースクローズ

            UnSetClass(rs)
            UnSetClass(Db)

        Catch oExcept As Exception
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region


#Region " FS47TYPE構造体取得 "
    '----------------------------------------------------------------------
    '　機能：FS47TYPE構造体取得
    '　引数：strSQL       ：    (INP)SQL文
    '      ：FS47ArrayList：    (OUT)FS47TYPEデータ配列
    '  返送：取得出来た場合True、それ以外はFalse
    '----------------------------------------------------------------------
    Public Shared Function fetchFS47(ByVal strSQL As String, ByRef FS47ArrayList As ArrayList) As Boolean

        ' Uses the same pattern on the FS47 columns, which fetchxyLaf reads directly for every
        ' other fetchSw value.
        Try

            FS47ArrayList.Clear()                                 'ArrayListを初期化する
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())  'データベースオープン
            rs = Db.OpenRecordset(strSQL)               'レコードセットオープン
            If rs.RecordCount <> 0 Then                   '取得データが存在する場合
                Cursor.Current = Cursors.WaitCursor     'カーソルを砂時計にする

                rs.MoveFirst()                          '先頭レコードへ移動

                Do Until rs.EOF                         '最後までループ
                    Dim FS47TYPE As New FS47TYPE          '構造体インスタンス作成

                    ' The column layout matches FT47 position for position: codes first, then the
                    ' price, then the note.
                    FS47TYPE.FS47010R = rs.Fields("FS47010").Value      '得意先コード
                    FS47TYPE.FS47020R = rs.Fields("FS47020").Value      '商品コード
                    FS47TYPE.FS47030R = rs.Fields("FS47030").Value      '分類コード
                    FS47TYPE.FS47040R = rs.Fields("FS47040").Value      '単価
                    FS47TYPE.FS47050R = rs.Fields("FS47050").Value      '納品書備考
                    FS47ArrayList.Add(FS47TYPE)     'ArrayListにデータを追加
                    rs.MoveNext()                       '次のレコードへ
                Loop

                fetchFS47 = True                      'FS47TYPEデータを取得出来たのでTrue
            Else
                fetchFS47 = False                     'FS47TYPEデータを取得出来なかったのでFalse
            End If

            rs.Close()                              'レコードセットクローズ
            Db.Close()                              'データベースクローズ

            UnSetClass(rs)
            UnSetClass(Db)

        Catch oExcept As Exception
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region


#Region " xyLaf構造体取得 "
    '----------------------------------------------------------------------
    '　機能：xyLaf構造体取得
    '　引数：strSQL       ：    (INP)SQL文
    '      ：xyLaf：    (OUT)xyLafデータ配列
    '      ：fetchSw：    (INP)呼出元区分
    '  返送：取得出来た場合True、それ以外はFalse
    '----------------------------------------------------------------------
    Public Shared Function fetchxyLaf(ByVal strSQL As String, ByRef xyLaf As ArrayList, ByVal fetchSw As String) As Boolean
        ' FTSQL holds the fixed query for the FS30 code list; strSQL remains the caller's main
        ' query.
        Dim FTSQL As String = Nothing
        Dim arrayFS30 As New ArrayList
        ' Only the FS30010R codes are kept, in FS30010 order, so each product code below can be
        ' tested with a single IndexOf.
        Dim arrayFS30Code As New ArrayList
        Dim index As Long = 0
        ' marker receives the IndexOf result, where -1 means the code was not found.
        Dim marker As Long = 0


        Try
            'FS30のINDEXを作成
            FTSQL = "select * from FS30 order by FS30010"
            ' fetchFS30 opens, closes and releases Db and rs itself and resets the cursor in its
            ' Finally, so it must finish before this method opens its own recordset on the same
            ' variables.
            If fetchFS30(FTSQL, arrayFS30) Then
                For index = 0 To arrayFS30.Count - 1
                    ' arrayFS30(index) is typed as Object, so FS30010R is resolved by late binding
                    ' at run time.
                    arrayFS30Code.Add(arrayFS30(index).FS30010R)
                Next
            Else
                ' When FS30 has no rows, arrayFS30Code stays empty and execution still continues
                ' to the main query, where no row can pass the IndexOf test.
                fetchxyLaf = False
            End If

            ' The output list is cleared only after the FS30 lookup, so an exception in fetchFS30
            ' leaves the caller's old contents in place.
            xyLaf.Clear()                                 'ArrayListを初期化する
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())  'データベースオープン
            rs = Db.OpenRecordset(strSQL)               'レコードセットオープン
            ' Rows are counted before filtering, so this test says nothing about how many will
            ' pass the FS30 check.
            If rs.RecordCount <> 0 Then                   '取得データが存在する場合
                Cursor.Current = Cursors.WaitCursor     'カーソルを砂時計にする

                rs.MoveFirst()                          '先頭レコードへ移動

                Do Until rs.EOF                         '最後までループ
                    ' Only the exact string "frmUriSyohin" selects the FT47 columns; any other
                    ' value, Nothing included, selects the FS47 columns.
                    If fetchSw = "frmUriSyohin" Then
                        ' IndexOf does a linear scan that compares the boxed field value by
                        ' Object.Equals, so the codes must have the same type to match. For
                        ' example, with codes {"A01","B02"}, a row with "B02" gives marker 1 and
                        ' is kept, and a row with "C03" gives -1 and is skipped.
                        marker = arrayFS30Code.IndexOf(rs.Fields("FT47020").Value)
                        If marker <> -1 Then
                            ' Only four columns are copied; FT47050 is not read, so strSQL needs
                            ' FT47010 to FT47040.
                            Dim xyLaf06 As New xyLaf
                            xyLaf06.xyCode = rs.Fields("FT47010").Value      '得意先コード
                            xyLaf06.xySyCode = rs.Fields("FT47020").Value      '商品コード
                            xyLaf06.xyBunCode = rs.Fields("FT47030").Value      '分類コード
                            xyLaf06.xyTanka = rs.Fields("FT47040").Value      '単価
                            xyLaf.Add(xyLaf06)     'ArrayListにデータを追加
                        End If
                    Else
                        ' This is the same filter as the FT47 branch, tested on FS47020 instead.
                        marker = arrayFS30Code.IndexOf(rs.Fields("FS47020").Value)
                        If marker <> -1 Then
                            ' A fresh instance is created for each kept row, so no entry in the
                            ' list shares values with another.
                            Dim xyLaf07 As New xyLaf
                            xyLaf07.xyCode = rs.Fields("FS47010").Value      '得意先コード
                            xyLaf07.xySyCode = rs.Fields("FS47020").Value      '商品コード
                            xyLaf07.xyBunCode = rs.Fields("FS47030").Value      '分類コード
                            xyLaf07.xyTanka = rs.Fields("FS47040").Value      '単価
                            xyLaf.Add(xyLaf07)     'ArrayListにデータを追加
                        End If
                    End If
                    ' MoveNext runs for both kept and skipped rows, so a row that fails the filter
                    ' cannot stall the loop.
                    rs.MoveNext()                       '次のレコードへ
                Loop

                ' True is set whenever the query returned rows, even if none passed the filter, so
                ' True with an empty xyLaf means no product code was found in FS30.
                fetchxyLaf = True                      'xyLafデータを取得出来たのでTrue
            Else
                fetchxyLaf = False                     'xyLafデータを取得出来なかったのでFalse
            End If

            rs.Close()                              'レコードセットクローズ
            Db.Close()                              'データベースクローズ

            UnSetClass(rs)
            UnSetClass(Db)

        Catch oExcept As Exception
            ' The FS30 lookup has already closed its own recordset by this point, so any cleanup
            ' here concerns the main query's Db and rs.
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region

#Region " FS48TYPE構造体取得 "
    '----------------------------------------------------------------------
    '　機能：FS48TYPE構造体取得
    '　引数：strSQL       ：    (INP)SQL文
    '      ：FS48ArrayList：    (OUT)FS48TYPEデータ配列
    '  返送：取得出来た場合True、それ以外はFalse
    '----------------------------------------------------------------------
    Public Shared Function fetchFS48(ByVal strSQL As String, ByRef FS48ArrayList As ArrayList) As Boolean

        ' Uses the same pattern with two columns per row.
        Try

            FS48ArrayList.Clear()                                 'ArrayListを初期化する
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())  'データベースオープン
            rs = Db.OpenRecordset(strSQL)               'レコードセットオープン
            If rs.RecordCount <> 0 Then                   '取得データが存在する場合
                Cursor.Current = Cursors.WaitCursor     'カーソルを砂時計にする

                rs.MoveFirst()                          '先頭レコードへ移動

                Do Until rs.EOF                         '最後までループ
                    Dim FS48TYPE As New FS48TYPE          '構造体インスタンス作成

                    ' FS48010 and FS48020 are both required in the SQL result.
                    FS48TYPE.FS48010R = rs.Fields("FS48010").Value      '分類コード
                    FS48TYPE.FS48020R = rs.Fields("FS48020").Value      '分類名
                    FS48ArrayList.Add(FS48TYPE)     'ArrayListにデータを追加
                    rs.MoveNext()                       '次のレコードへ
                Loop

                fetchFS48 = True                      'FS48TYPEデータを取得出来たのでTrue
            Else
                fetchFS48 = False                     'FS48TYPEデータを取得出来なかったのでFalse
            End If

            rs.Close()                              'レコードセットクローズ
            Db.Close()                              'データベースクローズ

            UnSetClass(rs)
            UnSetClass(Db)

        Catch oExcept As Exception
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region

#Region " FS49TYPE構造体取得 "
    '----------------------------------------------------------------------
    '　機能：FS49TYPE構造体取得
    '　引数：strSQL       ：    (INP)SQL文
    '      ：FS49ArrayList：    (OUT)FS49TYPEデータ配列
    '  返送：取得出来た場合True、それ以外はFalse
    '----------------------------------------------------------------------
    Public Shared Function fetchTana(ByVal strSQL As String, ByRef FS49ArrayList As ArrayList) As Boolean

        ' Uses the same pattern, filling FS49TYPE records through the FS49ArrayList parameter.
        Try

            FS49ArrayList.Clear()                                 'ArrayListを初期化する
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())  'データベースオープン
            rs = Db.OpenRecordset(strSQL)               'レコードセットオープン
            If rs.RecordCount <> 0 Then                   '取得データが存在する場合
                Cursor.Current = Cursors.WaitCursor     'カーソルを砂時計にする

                rs.MoveFirst()                          '先頭レコードへ移動

                Do Until rs.EOF                         '最後までループ
                    Dim FS49TYPE As New FS49TYPE          '構造体インスタンス作成

                    ' Only FS49010 is read from each row.
                    FS49TYPE.FS49010R = rs.Fields("FS49010").Value      '棚コード
                    FS49ArrayList.Add(FS49TYPE)     'ArrayListにデータを追加
                    rs.MoveNext()                       '次のレコードへ
                Loop

                fetchTana = True                      'FS49TYPEデータを取得出来たのでTrue
            Else
                fetchTana = False                     'FS49TYPEデータを取得出来なかったのでFalse
            End If

            rs.Close()                              'レコードセットクローズ
            Db.Close()                              'データベースクローズ

            UnSetClass(rs)
            UnSetClass(Db)

        Catch oExcept As Exception
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region

#Region " BANKTYPE構造体取得 "
    '----------------------------------------------------------------------
    '　機能：BANKTYPE構造体取得
    '　引数：strSQL          ：    (INP)SQL文
    '      ：BANKArrayList：    (OUT)BANKTYPEデータ配列
    '  返送：取得出来た場合True、それ以外はFalse
    '----------------------------------------------------------------------
    Public Shared Function fetchBANK(ByVal strSQL As String, ByRef BANKArrayList As ArrayList) As Boolean

        ' Uses the same pattern, but the column names are BANKCODE and BANKNAME instead of
        ' numbered names.
        Try

            BANKArrayList.Clear()                                 'ArrayListを初期化する
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())  'データベースオープン
            rs = Db.OpenRecordset(strSQL)               'レコードセットオープン
            If rs.RecordCount <> 0 Then                   '取得データが存在する場合
                Cursor.Current = Cursors.WaitCursor     'カーソルを砂時計にする

                rs.MoveFirst()                          '先頭レコードへ移動

                Do Until rs.EOF                         '最後までループ
                    Dim BANKTYPE As New BANKTYPE          '構造体インスタンス作成

                    ' The SQL must select columns named exactly BANKCODE and BANKNAME for these
                    ' lookups to succeed.
                    BANKTYPE.BANKCODE_R = rs.Fields("BANKCODE").Value      '銀行コード
                    BANKTYPE.BANKNAME_R = rs.Fields("BANKNAME").Value      '銀行名
                    BANKArrayList.Add(BANKTYPE)                         'ArrayListにデータを追加
                    rs.MoveNext()                                       '次のレコードへ
                Loop

                fetchBANK = True                  '取得出来たのでTrue
            Else
                fetchBANK = False                 '取得出来なかったのでFalse
            End If

            rs.Close()                                          'レコードセットクローズ
            Db.Close()                                          'データベースクローズ

            UnSetClass(rs)
            UnSetClass(Db)

        Catch oExcept As Exception
            ' As in the other methods, closeOpenDb runs before the exception is rethrown
            ' unchanged.
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region

End Class
