' Runs caller-supplied SQL against the password-protected DAO database named by DBNAME and copies
' the results into ArrayLists, an array or single values for the rest of the program. Most methods
' follow the same path: open the database into Db, open the query into rs, walk the records from
' the first to EOF building one object per row, then close both and pass them to UnSetClass. Db
' and rs are not local to any method, so a call that starts before another has finished replaces
' the other's database and recordset. On failure, every method except fetchMDB calls closeOpenDb
' and then rethrows.
Option Strict Off
Option Explicit On

Partial Public Class FETCHCLS

    ''' <summary>
    ''' Fills FS10ArrayList with one tkData per row, taken from columns FS10010, FS10020 and
    ''' FS10060, so strSQL must select at least those columns. Returns True when the query produced
    ''' rows, and False when it produced none, in which case the list is left empty.
    ''' </summary>
    Public Shared Function shiireSet(ByVal strSQL As String, _
                               ByRef FS10ArrayList As ArrayList) As Boolean

        Try
            ' The two False arguments open the file non-exclusive and not read-only, and the
            ' password from GetPassWord goes into the DAO connect string.
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            ' The list is cleared only after the database and recordset have opened, so if either
            ' open throws, the caller's list keeps its earlier contents.
            FS10ArrayList.Clear()

            ' A nonzero RecordCount is enough to show at least one row exists; the loop itself
            ' then reads every record from the first to EOF.
            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                Do Until rs.EOF

                    Dim wk As New tkData
                    wk.tkCode = rs.Fields("FS10010").Value
                    wk.tkTanCode = rs.Fields("FS10020").Value
                    wk.tkName = rs.Fields("FS10060").Value

                    FS10ArrayList.Add(wk)

                    rs.MoveNext()
                Loop
                shiireSet = True
            Else
                shiireSet = False
            End If

            ' This is cleanup for the normal path; if anything above throws, the Catch below
            ' handles closing instead.
            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            Return shiireSet
        Catch exThrown As Exception
            ' closeOpenDb runs before the bare Throw, which passes the original exception and its
            ' stack trace on to the caller unchanged.
            closeOpenDb()
            Throw
        End Try

    End Function

    '得意先設定

    Public Shared Function kaiSet(ByVal strSQL As String, _
                                   ByRef FS10ArrayList As ArrayList) As Boolean

        ' Builds one kaiData per row from FS10 columns between FS10010 and FS10170, so strSQL must
        ' return every column read below. The True/False result and the clearing rule are the same
        ' as in shiireSet.
        Try
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            FS10ArrayList.Clear()

            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                Do Until rs.EOF

                    Dim wk As New kaiData
                    wk.kaiCode = rs.Fields("FS10010").Value
                    wk.kaiTanCode = rs.Fields("FS10020").Value
                    wk.kaiZh = rs.Fields("FS10040").Value
                    wk.kaiName = rs.Fields("FS10060").Value
                    wk.kaiZipNo = rs.Fields("FS10080").Value
                    wk.kaiAdr1 = rs.Fields("FS10090").Value
                    wk.kaiAdr2 = rs.Fields("FS10100").Value
                    wk.kaizZan = rs.Fields("FS10170").Value
                    ' Only a value of exactly one space is replaced by FC00180Z. Any other value
                    ' is copied unchanged: for example, "1" stays "1", and two spaces would not
                    ' match.
                    If rs.Fields("FS10160").Value = " " Then
                        wk.kaiZeikub = FC00180Z
                    Else
                        wk.kaiZeikub = rs.Fields("FS10160").Value
                    End If
                    ' FS10150 is not stored raw but passed through strYaku first.
                    wk.kaiYaku = strYaku(rs.Fields("FS10150").Value)
                    FS10ArrayList.Add(wk)

                    rs.MoveNext()

                Loop
                kaiSet = True
            Else
                kaiSet = False
            End If

            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            Return kaiSet
        Catch exThrown As Exception
            closeOpenDb()
            Throw
        End Try

    End Function

    '商品設定

    Public Shared Function sySet(ByVal strSQL As String, _
                                   ByRef FS30ArrayList As ArrayList) As Boolean

        ' Maps each row to a Syohin using columns FS30010, FS30020 and FS30030; the list handling
        ' and the result rules match shiireSet.
        Try
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            FS30ArrayList.Clear()

            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                Do Until rs.EOF

                    Dim wk As New Syohin
                    wk.syCode = rs.Fields("FS30010").Value
                    wk.syBunCode = rs.Fields("FS30020").Value
                    wk.syName = rs.Fields("FS30030").Value
                    FS30ArrayList.Add(wk)
                    rs.MoveNext()
                Loop
                sySet = True
            Else
                sySet = False
            End If

            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            Return sySet
        Catch exThrown As Exception
            closeOpenDb()
            Throw
        End Try

    End Function

    '担当者検索
    Public Shared Function tanSet(ByVal strSQL As String, _
                                   ByRef FS41ArrayList As ArrayList) As Boolean

        ' Reads only FS41010 and FS41030 into each Tanto, so any other columns the query returns
        ' are ignored.
        Try
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            FS41ArrayList.Clear()

            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                Do Until rs.EOF

                    Dim wk As New Tanto
                    wk.tancode = rs.Fields("FS41010").Value
                    wk.tanname = rs.Fields("FS41030").Value
                    FS41ArrayList.Add(wk)
                    rs.MoveNext()
                Loop
                tanSet = True
            Else
                tanSet = False
            End If

            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            Return tanSet
        Catch exThrown As Exception
            closeOpenDb()
            Throw
        End Try

    End Function

    '担当者内訳設定

    Public Shared Function 担当者内訳Set(ByVal strSQL As String, ByVal intSw As Integer, _
                           ByRef tanMei As ArrayList) As Boolean

        ' Fills tanMei with one entry per row: FS50080 always, plus one of two code columns chosen
        ' by intSw.
        Try
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            tanMei.Clear()

            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                Do Until rs.EOF

                    Dim wk As New tanMei
                    wk.tanMtanCode = rs.Fields("FS50080").Value
                    ' Only intSw = 1 selects FS50070; any other value, such as 0 or 2, takes
                    ' FS50120. The column not chosen is never read, so the query needs to supply
                    ' only the one that is selected.
                    If intSw = 1 Then
                        wk.tanMCode = rs.Fields("FS50070").Value
                    Else
                        wk.tanMCode = rs.Fields("FS50120").Value
                    End If
                    tanMei.Add(wk)
                    rs.MoveNext()
                Loop
                担当者内訳Set = True
            Else
                担当者内訳Set = False
            End If

            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            Return 担当者内訳Set
        Catch exThrown As Exception
            closeOpenDb()
            Throw
        End Try

    End Function

    '分類a設定

    Public Shared Function bunSkSet(ByVal strSQL As String, _
                                    ByRef bunSkDataR As ArrayList) As Boolean

        ' Columns are read by the names code and name rather than by table column names, so strSQL
        ' must alias its columns to exactly those names.
        Try
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            bunSkDataR.Clear()

            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                Do Until rs.EOF
                    Dim bunSkData As New bunSkData
                    bunSkData.buncode = rs.Fields("code").Value
                    bunSkData.bunname = rs.Fields("name").Value
                    bunSkDataR.Add(bunSkData)
                    rs.MoveNext()
                Loop
                bunSkSet = True
            Else
                bunSkSet = False
            End If

            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            Return bunSkSet
        Catch exThrown As Exception
            closeOpenDb()
            Throw
        End Try

    End Function

    '当日残データ取得

    Public Shared Function fetchtrZanGp(ByVal strSQL As String, ByRef trDate As Object) As Boolean
        ' ix is the next free index into trDate; after the loop it equals the number of rows read.
        Dim ix As Integer = 0
        Try
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            ' When the query returns nothing, trDate is neither resized nor cleared, so it keeps
            ' whatever the caller passed in, while the result is False.
            If rs.RecordCount <> 0 Then

                ' The wait cursor is shown only when there is data to read; the Finally block
                ' restores the default cursor on every exit, including exceptions.
                Cursor.Current = Cursors.WaitCursor

                rs.MoveFirst()
                Do Until rs.EOF
                    ' ReDim Preserve grows the array by one element per row and keeps the earlier
                    ' values. With three rows, indexes 0, 1 and 2 are filled and the upper bound
                    ' ends at 2.
                    ReDim Preserve trDate(ix)
                    trDate(ix) = rs.Fields("trDate").Value
                    ix = ix + 1
                    rs.MoveNext()
                Loop
                fetchtrZanGp = True
            Else
                fetchtrZanGp = False
            End If

            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            Return fetchtrZanGp
        Catch exThrown As Exception
            closeOpenDb()
            Throw
        Finally
            ' This runs even on the empty-result path, where the wait cursor was never set, which
            ' makes it harmless there.
            Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Copies trKub, trCode, trShime, trDate and trZan from each row into a trZanR object, so the
    ''' query must name its columns exactly that way. The result is True only when rows were found.
    ''' </summary>
    Public Shared Function fetchtrZan(ByVal strSQL As String, _
                               ByRef trZanR As ArrayList) As Boolean

        Try
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            trZanR.Clear()

            If rs.RecordCount <> 0 Then

                ' The wait cursor is set only after the list has been cleared and rows are known
                ' to exist; the Finally block restores it.
                Cursor.Current = Cursors.WaitCursor

                rs.MoveFirst()
                Do Until rs.EOF

                    Dim trZanData As New trZanR
                    trZanData.trKub = rs.Fields("trKub").Value
                    trZanData.trCode = rs.Fields("trCode").Value
                    trZanData.trShime = rs.Fields("trShime").Value
                    trZanData.trDate = rs.Fields("trDate").Value
                    trZanData.trZan = rs.Fields("trZan").Value

                    trZanR.Add(trZanData)

                    rs.MoveNext()
                Loop
                fetchtrZan = True
            Else
                fetchtrZan = False
            End If

            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            Return fetchtrZan
        Catch exThrown As Exception
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

    '締め残データ取得

    Public Shared Function fetchshimeZan(ByVal strSQL As String, _
                                        ByRef shimeZanR As ArrayList) As Boolean

        ' Copies shimeCode, shimeDay, shimeDate and shimeZan into one shimeZanR per row. The
        ' clearing, cursor and True/False rules are the same as in fetchtrZan.
        Try
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            shimeZanR.Clear()

            If rs.RecordCount <> 0 Then

                Cursor.Current = Cursors.WaitCursor

                rs.MoveFirst()
                Do Until rs.EOF

                    Dim shimeZanData As New shimeZanR
                    shimeZanData.shimeCode = rs.Fields("shimeCode").Value
                    shimeZanData.shimeDay = rs.Fields("shimeDay").Value
                    shimeZanData.shimeDate = rs.Fields("shimeDate").Value
                    shimeZanData.shimeZan = rs.Fields("shimeZan").Value

                    shimeZanR.Add(shimeZanData)

                    rs.MoveNext()
                Loop
                fetchshimeZan = True
            Else
                fetchshimeZan = False
            End If

            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            Return fetchshimeZan
        Catch exThrown As Exception
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Answers only whether strSQL returns any row at all; no field is read.
    ''' </summary>
    Public Shared Function tranExist(ByVal strSQL As String) As Boolean

        Try
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            If rs.RecordCount <> 0 Then
                tranExist = True
            Else
                tranExist = False
            End If

            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            Return tranExist
        Catch exThrown As Exception
            closeOpenDb()
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns the RecordCount of the opened recordset as a Long, where zero means the query
    ''' returned nothing.
    ''' </summary>
    Public Shared Function tbDataCnt(ByVal strSQL As String) As Long
        Dim lngCnt As Long = 0
        Try
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            lngCnt = rs.RecordCount

            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            Return lngCnt
        Catch exThrown As Exception
            closeOpenDb()
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reads LIMIT_Z from the first row of MDBLOCK using a fixed query, ignoring any later rows.
    ''' When MDBLOCK is empty, the result stays Nothing.
    ''' </summary>
    Public Shared Function fetchMDB() As String
        Dim strMDB As String = Nothing
        Dim strSQL As String = Nothing
        Try
            strSQL = "select LIMIT_Z from MDBLOCK"
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                strMDB = rs.Fields("LIMIT_Z").Value
            End If
            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)


        Catch exThrown As Exception
            Throw
        End Try
        Return strMDB
    End Function

    ''' <summary>
    ''' Returns DenNo from the first row only, or -1 when the query yields nothing. A caller can
    ''' tell an empty result from a real value only while DenNo itself is never -1.
    ''' </summary>
    Public Shared Function denNoGet(ByVal strSQL As String) As Long

        Try
            Dim ix As Integer = 0

            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                ' The unconditional Exit Do after the read makes the body run at most once, so
                ' later rows are never visited and ix stays 0.
                Do Until rs.EOF
                    If ix <> 0 Then
                        Exit Do
                    End If
                    denNoGet = rs.Fields("DenNo").Value
                    Exit Do
                Loop
            Else
                denNoGet = -1
            End If

            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            Return denNoGet
        Catch exThrown As Exception
            closeOpenDb()
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as denNoGet, but it takes FS50050 from the first row; -1 signals an empty
    ''' result.
    ''' </summary>
    Public Shared Function GetTrDenNo(ByVal strSQL As String) As Long

        Try
            Dim ix As Integer = 0

            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                Do Until rs.EOF
                    If ix <> 0 Then
                        Exit Do
                    End If
                    GetTrDenNo = rs.Fields("FS50050").Value
                    Exit Do
                Loop
            Else
                GetTrDenNo = -1
            End If

            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            Return GetTrDenNo
        Catch exThrown As Exception
            closeOpenDb()
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Loads header rows from strSQL into denHeaderArrayList and, when there is at least one
    ''' header, loads a complete second table into toriArrayList. Which table is loaded depends on
    ''' intDenSw.
    ''' </summary>
    Public Shared Function fetchDenData(ByVal strSQL As String, ByVal intDenSw As Integer, _
                                        ByRef denHeaderArrayList As ArrayList, _
                                        ByRef toriArrayList As ArrayList) As Boolean
        Dim strSQLx As String = Nothing
        Try
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())

            rs = Db.OpenRecordset(strSQL)

            ' Only the header list is cleared up front; toriArrayList is cleared further down, and
            ' only when the header query returned rows.
            denHeaderArrayList.Clear()

            If rs.RecordCount <> 0 Then

                rs.MoveFirst()
                Do Until rs.EOF

                    Dim wkHead As New denHeader

                    ' Each denHeader keeps five FS50 columns: 020, 030, 050, 070 and 200.
                    wkHead.den020 = rs.Fields("FS50020").Value
                    wkHead.den030 = rs.Fields("FS50030").Value
                    wkHead.den050 = rs.Fields("FS50050").Value
                    wkHead.den070 = rs.Fields("FS50070").Value
                    wkHead.den200 = rs.Fields("FS50200").Value

                    denHeaderArrayList.Add(wkHead)

                    rs.MoveNext()
                Loop
                ' The header recordset is closed before rs is reassigned, while Db stays open so
                ' the second query reuses the same connection.
                rs.Close()

                ' An intDenSw of 1, 0 or any negative value loads FT10, and 2 or above loads FS10.
                ' For example, 1 gives FT10 and 2 gives FS10.
                If intDenSw <= 1 Then
                    ' The second query ignores strSQL and takes every FT10 row ordered by FT10010,
                    ' copying columns FT10010 through FT10170 into one FT10TYPE each.
                    strSQLx = "select * from FT10 order by FT10010"
                    rs = Db.OpenRecordset(strSQLx)

                    toriArrayList.Clear()

                    If rs.RecordCount <> 0 Then
                        Cursor.Current = Cursors.WaitCursor

                        rs.MoveFirst()
                        Do Until rs.EOF

                            Dim wkBody As New FT10TYPE

                            wkBody.FT10010R = rs.Fields("FT10010").Value
                            wkBody.FT10020R = rs.Fields("FT10020").Value
                            wkBody.FT10030R = rs.Fields("FT10030").Value
                            wkBody.FT10040R = rs.Fields("FT10040").Value
                            wkBody.FT10050R = rs.Fields("FT10050").Value
                            wkBody.FT10060R = rs.Fields("FT10060").Value
                            wkBody.FT10070R = rs.Fields("FT10070").Value
                            wkBody.FT10080R = rs.Fields("FT10080").Value
                            wkBody.FT10090R = rs.Fields("FT10090").Value
                            wkBody.FT10100R = rs.Fields("FT10100").Value
                            wkBody.FT10110R = rs.Fields("FT10110").Value
                            wkBody.FT10120R = rs.Fields("FT10120").Value
                            wkBody.FT10130R = rs.Fields("FT10130").Value
                            wkBody.FT10140R = rs.Fields("FT10140").Value
                            wkBody.FT10150R = rs.Fields("FT10150").Value
                            wkBody.FT10160R = rs.Fields("FT10160").Value
                            wkBody.FT10170R = rs.Fields("FT10170").Value

                            toriArrayList.Add(wkBody)
                            rs.MoveNext()
                        Loop
                    End If

                Else
                    ' Every FS10 row is loaded, ordered by FS10010, with columns FS10010 through
                    ' FS10170 copied into one FS10TYPE each.
                    strSQLx = "select * from FS10 order by FS10010"
                    rs = Db.OpenRecordset(strSQLx)

                    toriArrayList.Clear()

                    If rs.RecordCount <> 0 Then

                        rs.MoveFirst()
                        Do Until rs.EOF

                            Dim wkBody As New FS10TYPE

                            wkBody.FS10010R = rs.Fields("FS10010").Value
                            wkBody.FS10020R = rs.Fields("FS10020").Value
                            wkBody.FS10030R = rs.Fields("FS10030").Value
                            wkBody.FS10040R = rs.Fields("FS10040").Value
                            wkBody.FS10050R = rs.Fields("FS10050").Value
                            wkBody.FS10060R = rs.Fields("FS10060").Value
                            wkBody.FS10070R = rs.Fields("FS10070").Value
                            wkBody.FS10080R = rs.Fields("FS10080").Value
                            wkBody.FS10090R = rs.Fields("FS10090").Value
                            wkBody.FS10100R = rs.Fields("FS10100").Value
                            wkBody.FS10110R = rs.Fields("FS10110").Value
                            wkBody.FS10120R = rs.Fields("FS10120").Value
                            wkBody.FS10130R = rs.Fields("FS10130").Value
                            wkBody.FS10140R = rs.Fields("FS10140").Value
                            wkBody.FS10150R = rs.Fields("FS10150").Value
                            wkBody.FS10160R = rs.Fields("FS10160").Value
                            wkBody.FS10170R = rs.Fields("FS10170").Value

                            toriArrayList.Add(wkBody)
                            rs.MoveNext()
                        Loop
                    End If
                End If

            End If

            ' rs here is whichever recordset is current: the header one when it was empty,
            ' otherwise the FT10 or FS10 one.
            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)

            ' True is returned whether or not any header row was found; an empty header query
            ' leaves toriArrayList untouched.
            Return True
        Catch exThrown As Exception
            closeOpenDb()
            Throw
        End Try
    End Function

End Class
