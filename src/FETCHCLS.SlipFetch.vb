' Reads slip data and its linked master records from a password-protected database, and reads or
' advances slip numbers kept in table FD00. fetchTran loads either the FT10 or the FS10 master
' table into the caller's list and keeps a parallel list of its keys. It then reads the caller's
' slip query into FS50 records and fills the header from the first row and the matching master
' entry. GetDenNo and updDenNo read the numbering row: the first returns the stored number plus
' one, and the second runs a caller-supplied update and then a select. Every method opens its own
' connection into the shared Db and rs fields and closes it before returning, so overlapping calls
' would overwrite each other's handles.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Partial Public Class FETCHCLS

    ''================================================================================
    '' 処理名称：データ取得処理
    '' プロシージャ名  ： fetchTran
    '' 機能          ：各伝票データの取得及び得意先情報及び仕入先情報の取得
    '' 返り値        ：正常終了時 True
    '' 作成          ：2018/02/08
    Public Shared Function fetchTran(ByVal strSQL As String, ByVal intdenSw As Integer, ByRef toriArrayList As ArrayList, ByRef FS41Array As ArrayList, ByRef hedTyp As hedType, ByRef FS50ArrayList As ArrayList) As Boolean
        ' i walks toriArrayList and cnt counts FS50 rows so that the header is filled only from
        ' the first row. arr mirrors the master keys, and arr1 receives the IndexOf result, which
        ' is -1 when no key matches.
        Dim i As Long = 0
        Dim cnt As Integer = 1
        Dim strSQLCD As String
        Dim arr As New ArrayList
        Dim arr1 As Long = 0
        strSQLCD = vbNullString
        Try

            ' Db and rs are shared fields, so this assignment replaces any handle left by another
            ' call. The password is fetched through GetPassWord on every open.
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())
            Cursor.Current = Cursors.WaitCursor
            ' toriArrayList is emptied, so it ends up holding only the master rows loaded below.
            ' FS41Array is only appended to, so a caller that reuses it keeps its earlier entries.
            toriArrayList.Clear()
            ' An intdenSw of 1 or less loads FT10 together with FS41, and any larger value loads
            ' FS10. The same test later decides which field names are read back from
            ' toriArrayList, so the two branches must stay in step.
            If intdenSw <= 1 Then

                strSQLCD = "select * from FT10 order by FT10010"
                rs = Db.OpenRecordset(strSQLCD)

                If rs.RecordCount <> 0 Then
                    rs.MoveFirst()
                    Dim rtnTyp As FT10TYPE
                    Do While Not rs.EOF

                        rtnTyp = New FT10TYPE
                        rtnTyp.FT10010R = rs.Fields("FT10010").Value
                        rtnTyp.FT10020R = rs.Fields("FT10020").Value
                        rtnTyp.FT10030R = rs.Fields("FT10030").Value
                        rtnTyp.FT10040R = rs.Fields("FT10040").Value
                        rtnTyp.FT10050R = rs.Fields("FT10050").Value
                        rtnTyp.FT10060R = rs.Fields("FT10060").Value
                        rtnTyp.FT10070R = rs.Fields("FT10070").Value
                        rtnTyp.FT10080R = rs.Fields("FT10080").Value
                        rtnTyp.FT10090R = rs.Fields("FT10090").Value
                        rtnTyp.FT10100R = rs.Fields("FT10100").Value
                        rtnTyp.FT10110R = rs.Fields("FT10110").Value
                        rtnTyp.FT10120R = rs.Fields("FT10120").Value
                        rtnTyp.FT10130R = rs.Fields("FT10130").Value
                        rtnTyp.FT10140R = rs.Fields("FT10140").Value
                        rtnTyp.FT10150R = rs.Fields("FT10150").Value
                        rtnTyp.FT10160R = rs.Fields("FT10160").Value
                        rtnTyp.FT10170R = rs.Fields("FT10170").Value

                        toriArrayList.Add(rtnTyp)

                        rs.MoveNext()
                    Loop
                    ' Keys are copied in list order, so position n in arr is the record at
                    ' position n in toriArrayList, and the header lookup depends on that
                    ' alignment. Late-bound access to .FT10010R on an ArrayList item compiles only
                    ' because Option Strict is Off.
                    For i = 0 To toriArrayList.Count - 1
                        arr.Add(toriArrayList(i).FT10010R)
                    Next i
                End If
                rs.Close()
                strSQLCD = vbNullString

                ' FS41 rows are loaded only in this branch; the FS10 branch leaves FS41Array
                ' untouched.
                strSQLCD = "select * from FS41 order by FS41010"
                rs = Db.OpenRecordset(strSQLCD)
                If rs.RecordCount <> 0 Then
                    rs.MoveFirst()
                    Dim rtnFS41 As FS41TYPE
                    Do While Not rs.EOF
                        rtnFS41 = New FS41TYPE
                        rtnFS41.FS41010R = rs.Fields("FS41010").Value
                        rtnFS41.FS41020R = rs.Fields("FS41020").Value
                        rtnFS41.FS41030R = rs.Fields("FS41030").Value

                        FS41Array.Add(rtnFS41)

                        rs.MoveNext()
                    Loop
                End If
            Else

                strSQLCD = "select * from FS10 order by FS10010"
                rs = Db.OpenRecordset(strSQLCD)

                If rs.RecordCount <> 0 Then

                    Do While Not rs.EOF
                        Dim rtnTyp As FS10TYPE
                        rtnTyp = New FS10TYPE

                        rtnTyp.FS10010R = rs.Fields("FS10010").Value
                        rtnTyp.FS10020R = rs.Fields("FS10020").Value
                        rtnTyp.FS10030R = rs.Fields("FS10030").Value
                        rtnTyp.FS10040R = rs.Fields("FS10040").Value
                        rtnTyp.FS10050R = rs.Fields("FS10050").Value
                        rtnTyp.FS10060R = rs.Fields("FS10060").Value
                        rtnTyp.FS10070R = rs.Fields("FS10070").Value
                        rtnTyp.FS10080R = rs.Fields("FS10080").Value
                        rtnTyp.FS10090R = rs.Fields("FS10090").Value
                        rtnTyp.FS10100R = rs.Fields("FS10100").Value
                        rtnTyp.FS10110R = rs.Fields("FS10110").Value
                        rtnTyp.FS10120R = rs.Fields("FS10120").Value
                        rtnTyp.FS10130R = rs.Fields("FS10130").Value
                        rtnTyp.FS10140R = rs.Fields("FS10140").Value
                        rtnTyp.FS10150R = rs.Fields("FS10150").Value
                        rtnTyp.FS10160R = rs.Fields("FS10160").Value
                        rtnTyp.FS10170R = rs.Fields("FS10170").Value
                        toriArrayList.Add(rtnTyp)
                        rs.MoveNext()

                    Loop

                End If
                ' With an empty FS10 result, Count - 1 is -1, so this loop does not run and arr
                ' stays empty. Every later lookup then yields -1.
                For i = 0 To toriArrayList.Count - 1

                    arr.Add(toriArrayList(i).FS10010R)
                Next i

            End If
            ' Closes whichever master recordset was opened last (FS41 or FS10) before rs is reused
            ' for the slip query.
            rs.Close()
            ' FS50ArrayList is cleared, so the result holds only this query's rows. hedTyp is not
            ' reset, so an empty slip query leaves its previous values in place.
            FS50ArrayList.Clear()
            ' strSQL must return every column from FS50010 through FS50270. A missing column
            ' raises an exception, and the Catch below turns it into an errProc call and a False
            ' result.
            rs = Db.OpenRecordset(strSQL)
            If rs.RecordCount <> 0 Then

                rs.MoveFirst()
                Dim fetchRtnTyp1 As FS50TYPE
                Do While Not rs.EOF
                    ' Only the first row sets the header; every row, the first included, also
                    ' becomes a detail record below.
                    If cnt = 1 Then
                        hedTyp.typeKub = rs.Fields("FS50020").Value
                        hedTyp.typeDate = rs.Fields("FS50030").Value
                        hedTyp.typeDenNo = rs.Fields("FS50050").Value
                        hedTyp.typeToriNo = rs.Fields("FS50070").Value
                        If intdenSw <= 1 Then

                            ' ArrayList.IndexOf compares with Object.Equals, so FS50070 must match
                            ' a key in both value and runtime type. For example, a match at
                            ' position 3 gives arr1 = 3, and the header copies its fields from
                            ' toriArrayList(3).
                            arr1 = arr.IndexOf(hedTyp.typeToriNo)
                            If arr1 <> -1 Then
                                ' typeTanCode is set only in this branch; the FS10 branch leaves
                                ' it as it was.
                                hedTyp.typeTanCode = rs.Fields("FS50080").Value
                                hedTyp.typeToriName = toriArrayList(arr1).FT10060R
                                hedTyp.typeToriJyu1 = toriArrayList(arr1).FT10090R
                                hedTyp.typeToriJyu2 = toriArrayList(arr1).FT10100R
                                hedTyp.typeToriShime = toriArrayList(arr1).FT10140R
                                hedTyp.typeToriKaisyu = toriArrayList(arr1).FT10150R
                                hedTyp.typeToriZei = toriArrayList(arr1).FT10160R
                                hedTyp.type金額端数 = toriArrayList(arr1).FT10030R
                                hedTyp.type税端数 = toriArrayList(arr1).FT10040R
                            Else
                                ' errProc reports the miss, but processing continues. The header
                                ' keeps only the four fields set above, and the function can still
                                ' return True.
                                Call errProc("FETCHCLS-fetchTran", "得意先情報取得に失敗しました")
                            End If
                        Else

                            arr1 = arr.IndexOf(hedTyp.typeToriNo)

                            If arr1 <> -1 Then
                                hedTyp.typeToriName = toriArrayList(arr1).FS10060R
                                hedTyp.typeToriJyu1 = toriArrayList(arr1).FS10090R
                                hedTyp.typeToriJyu2 = toriArrayList(arr1).FS10100R
                                hedTyp.typeToriShime = toriArrayList(arr1).FS10140R
                                hedTyp.typeToriKaisyu = toriArrayList(arr1).FS10150R
                                hedTyp.typeToriZei = toriArrayList(arr1).FS10160R
                                hedTyp.type金額端数 = toriArrayList(arr1).FS10030R
                                hedTyp.type税端数 = toriArrayList(arr1).FS10040R
                            Else
                                Call errProc("FETCHCLS-fetchTran", "仕入先情報取得に失敗しました")
                            End If

                        End If

                    End If
                    fetchRtnTyp1 = New FS50TYPE
                    fetchRtnTyp1.FS50010R = rs.Fields("FS50010").Value
                    fetchRtnTyp1.FS50020R = rs.Fields("FS50020").Value
                    fetchRtnTyp1.FS50030R = rs.Fields("FS50030").Value
                    fetchRtnTyp1.FS50040R = rs.Fields("FS50040").Value
                    fetchRtnTyp1.FS50050R = rs.Fields("FS50050").Value
                    fetchRtnTyp1.FS50060R = rs.Fields("FS50060").Value
                    fetchRtnTyp1.FS50070R = rs.Fields("FS50070").Value
                    fetchRtnTyp1.FS50080R = rs.Fields("FS50080").Value
                    fetchRtnTyp1.FS50090R = rs.Fields("FS50090").Value
                    fetchRtnTyp1.FS50100R = rs.Fields("FS50100").Value
                    fetchRtnTyp1.FS50110R = rs.Fields("FS50110").Value
                    fetchRtnTyp1.FS50120R = rs.Fields("FS50120").Value
                    fetchRtnTyp1.FS50130R = rs.Fields("FS50130").Value
                    fetchRtnTyp1.FS50140R = rs.Fields("FS50140").Value
                    fetchRtnTyp1.FS50150R = rs.Fields("FS50150").Value
                    fetchRtnTyp1.FS50160R = rs.Fields("FS50160").Value
                    fetchRtnTyp1.FS50170R = rs.Fields("FS50170").Value
                    fetchRtnTyp1.FS50180R = rs.Fields("FS50180").Value
                    fetchRtnTyp1.FS50190R = rs.Fields("FS50190").Value
                    fetchRtnTyp1.FS50200R = rs.Fields("FS50200").Value
                    fetchRtnTyp1.FS50210R = rs.Fields("FS50210").Value
                    fetchRtnTyp1.FS50220R = rs.Fields("FS50220").Value
                    fetchRtnTyp1.FS50230R = rs.Fields("FS50230").Value
                    fetchRtnTyp1.FS50240R = rs.Fields("FS50240").Value
                    fetchRtnTyp1.FS50250R = rs.Fields("FS50250").Value
                    fetchRtnTyp1.FS50260R = rs.Fields("FS50260").Value
                    fetchRtnTyp1.FS50270R = rs.Fields("FS50270").Value

                    FS50ArrayList.Add(fetchRtnTyp1)
                    rs.MoveNext()
                    ' After the first pass cnt exceeds 1, so no later row touches hedTyp.
                    cnt += 1
                Loop

            End If

            rs.Close()
            Db.Close()
            UnSetClass(rs)
            UnSetClass(Db)
            ' The result becomes True only here, after every recordset and the database have been
            ' closed.
            fetchTran = True
            Exit Function

        Catch ex As Exception

            ' fetchTran was never assigned, so the caller receives False. The shared rs and Db are
            ' not closed on this path.
            errProc("FETCHCLS-fetchTran", ex.ToString)
            Exit Function


        Finally
            ' Runs on success and on failure, so the wait cursor set earlier never stays on.
            Cursor.Current = Cursors.Default


        End Try


    End Function
    ''================================================================================
    '' 処理名称：伝票番号を取得
    '' プロシージャ名  ： getDenNo
    '' 機能          ：伝票番号を取得する
    '' 返り値        ：次の伝票番号（取得できない場合は -1）
    '' 作成          ：2018/02/10

    Public Shared Function GetDenNo(ByVal denTabNo As Integer) As Long
        Dim SQL As String = Nothing

        Try
            ' denTabNo 0, 1 and 2 pick FD00020, FD00030 and FD00040, and any other value picks
            ' FD00050, always from the FD00 row whose FD00010 is '1'.
            If denTabNo = 0 Then

                SQL = "select FD00020 as DenNo from FD00 where FD00010 = '1';"
            ElseIf denTabNo = 1 Then
                SQL = "select FD00030 as DenNo from FD00 where FD00010 = '1';"
            ElseIf denTabNo = 2 Then
                SQL = "select FD00040 as DenNo from FD00 where FD00010 = '1';"
            Else
                SQL = "select FD00050 as DenNo from FD00 where FD00010 = '1';"
            End If
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(SQL)
            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                ' Returns the next number without writing it back: a stored 125 gives 126.
                GetDenNo = rs.Fields("denNo").Value + 1
            Else

                ' -1 signals that FD00 has no row whose FD00010 is '1'.
                GetDenNo = -1
            End If
            rs.Close()
            Db.Close()
            UnSetClass(rs)
            UnSetClass(Db)
            Return GetDenNo

        Catch ex As Exception

            ' Closes the shared handles and rethrows, so the caller handles the failure instead of
            ' receiving a number.
            closeOpenDb()
            Throw

        End Try


    End Function
    ''================================================================================
    '' 処理名称：伝票番号を更新
    '' プロシージャ名  ： updDenNo
    '' 機能          ：伝票番号を更新し、更新後の伝票番号を取得する
    '' 返り値        ：伝票番号（取得できない場合は -1）
    '' 作成          ：2018/02/12
    Public Shared Function updDenNo(ByVal strSQL As String) As Long

        Dim SQL() As String = {}
        Dim cnt As Integer = 0

        Try
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())
            ' strSQL holds two statements joined by ';'. For example, "update FD00 set ...; select
            ' FD00020 as denNo from FD00 ..." splits into the update in SQL(0) and the select in
            ' SQL(1).
            SQL = Split(strSQL, ";")
            ' The transaction is begun on DbEngine and covers only the statement in SQL(0).
            DbEngine.BeginTrans()
            Try
                Db.Execute(SQL(0))

            Catch ex As Exception
                DbEngine.Rollback()
                errProc("FETCHCLS-updDenNo", ex.ToString)


            End Try

            DbEngine.CommitTrans()
            ' The select must name its column denNo. Its value is returned as stored, with no +1
            ' unlike GetDenNo, so it reflects the update just made.
            rs = Db.OpenRecordset(SQL(1))
            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                updDenNo = rs.Fields("denNo").Value
            Else
                ' -1 means the select returned no row.
                updDenNo = -1
            End If
            rs.Close()
            Db.Close()
            UnSetClass(rs)
            UnSetClass(Db)
            Return updDenNo

        Catch ex As Exception

            ' Any failure here, including a strSQL with no ';' that leaves SQL(1) out of range, is
            ' reported through errProc. The function then returns the Long default of 0, not -1.
            errProc("FETCHCLS-updDenNo", ex.ToString)
        End Try
    End Function
    ''================================================================================
    '' 処理名称：得意先マスターデータ取得
    '' プロシージャ名  ： fetchFT10
    '' 機能          ： 得意先マスターデータ取得
    '' 返り値        ：データがある場合 True
    '' 作成          ：2018/03/02

    Public Shared Function fetchFT10(ByVal strSQL As String, ByRef FT10ArrayList As ArrayList) As Boolean

        Try
            ' The list is cleared before the query, so a False result leaves it empty.
            FT10ArrayList.Clear()
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            If rs.RecordCount <> 0 Then
                ' The wait cursor is shown only when rows exist; Finally restores it in every
                ' case.
                Cursor.Current = Cursors.WaitCursor
                rs.MoveFirst()


                Dim fetchRtnTyp As FT10TYPE

                Do While Not rs.EOF
                    fetchRtnTyp = New FT10TYPE
                    fetchRtnTyp.FT10010R = rs.Fields("FT10010").Value
                    fetchRtnTyp.FT10020R = rs.Fields("FT10020").Value
                    fetchRtnTyp.FT10030R = rs.Fields("FT10030").Value
                    fetchRtnTyp.FT10040R = rs.Fields("FT10040").Value
                    fetchRtnTyp.FT10050R = rs.Fields("FT10050").Value
                    fetchRtnTyp.FT10060R = rs.Fields("FT10060").Value
                    fetchRtnTyp.FT10070R = rs.Fields("FT10070").Value
                    fetchRtnTyp.FT10080R = rs.Fields("FT10080").Value
                    fetchRtnTyp.FT10090R = rs.Fields("FT10090").Value
                    fetchRtnTyp.FT10100R = rs.Fields("FT10100").Value
                    fetchRtnTyp.FT10110R = rs.Fields("FT10110").Value
                    fetchRtnTyp.FT10120R = rs.Fields("FT10120").Value
                    fetchRtnTyp.FT10130R = rs.Fields("FT10130").Value
                    fetchRtnTyp.FT10140R = rs.Fields("FT10140").Value
                    fetchRtnTyp.FT10150R = rs.Fields("FT10150").Value
                    fetchRtnTyp.FT10160R = rs.Fields("FT10160").Value
                    fetchRtnTyp.FT10170R = rs.Fields("FT10170").Value

                    FT10ArrayList.Add(fetchRtnTyp)
                    rs.MoveNext()
                Loop

                ' True means at least one row was added to FT10ArrayList.
                fetchFT10 = True
            Else
                fetchFT10 = False
            End If
            rs.Close()
            Db.Close()
            UnSetClass(rs)
            UnSetClass(Db)
            Exit Function

        Catch ex As Exception

            ' Closes the shared handles and rethrows, so the caller sees the original exception
            ' rather than a False result.
            closeOpenDb()
            Throw

        Finally
            Cursor.Current = Cursors.Default

        End Try
    End Function

    ' 例外時のレコードセット・データベースクローズ（クローズ済みの場合のエラーは無視）
    Private Shared Sub closeOpenDb()
        ' Separate Try blocks let Db close even when closing rs throws. Both fields keep their
        ' references afterwards.
        Try
            If rs IsNot Nothing Then rs.Close()
        Catch
        End Try
        Try
            If Db IsNot Nothing Then Db.Close()
        Catch
        End Try
    End Sub

End Class
