' Reads rows through DbEngine into lists of row objects, or into single strings and counts, for
' the callers of FETCHCLS. Each method opens the database with the password from GetPassWord,
' opens a recordset on the shared rs field, copies the fields it needs, then closes rs and Db and
' passes both to UnSetClass. Because Db and rs are shared fields, one call must finish before the
' next opens them again. On any exception a method calls closeOpenDb and rethrows the original
' error. fetchMei also drives the progress bar and status label on MellaVex while it reads.
Imports System
Imports System.Runtime.InteropServices
Partial Public Class FETCHCLS

#Region "フリーコード"
    ''' <summary>
    ''' Fills FS41ArrayList from FS41 and then FS42ArrayList from FS42, both in key order, over one
    ''' open database. The Boolean result is decided by FS42 alone. FS41 empty with FS42 holding
    ''' rows still returns True.
    ''' </summary>
    Public Shared Function fetchFT10Int(ByRef FS41ArrayList As ArrayList, ByRef FS42ArrayList As ArrayList) As Boolean
        Dim strSQL As String = Nothing
        Try

            strSQL = "select* from FS41 order by FS41010"
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            ' The list is cleared only after the database and recordset open. If either open
            ' throws, the caller's FS41 list keeps its old contents.
            FS41ArrayList.Clear()
            If rs.RecordCount <> 0 Then
                Cursor.Current = Cursors.WaitCursor
                rs.MoveFirst()
                Do Until rs.EOF
                    Dim clsFS41 As New FS41TYPE
                    clsFS41.FS41010R = rs.Fields("FS41010").Value
                    clsFS41.FS41030R = rs.Fields("FS41030").Value
                    FS41ArrayList.Add(clsFS41)
                    rs.MoveNext()
                Loop
            Else
                ' An empty FS41 leaves FS41ArrayList empty, and FS42 is still read below.
                fetchFT10Int = False
            End If
            ' rs is reused for the second table, so the first recordset must be closed before it
            ' is reassigned.
            rs.Close()
            strSQL = Nothing
            strSQL = "select * from FS42 order by FS42010"
            rs = Db.OpenRecordset(strSQL)
            FS42ArrayList.Clear()
            If rs.RecordCount <> 0 Then
                Cursor.Current = Cursors.WaitCursor
                rs.MoveFirst()
                Do Until rs.EOF
                    Dim clsFS42 As New FS42TYPE
                    clsFS42.FS42010R = rs.Fields("FS42010").Value
                    FS42ArrayList.Add(clsFS42)
                    rs.MoveNext()
                Loop
                ' This assignment overrides the False set for an empty FS41.
                fetchFT10Int = True
            Else
                fetchFT10Int = False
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
    ''' <summary>
    ''' Fills FS40ArrayList and FS49ArrayList the same way as fetchFT10Int. It returns True whenever
    ''' both reads finish, even if both tables are empty. Its Finally restores the default cursor on
    ''' both success and failure.
    ''' </summary>
    Public Shared Function fetchFS30Int(ByRef FS40ArrayList As ArrayList, ByRef FS49ArrayList As ArrayList) As Boolean
        Dim strSQL As String = Nothing
        Try
            strSQL = "select* from FS40 order by FS40010"
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            FS40ArrayList.Clear()
            If rs.RecordCount <> 0 Then
                Cursor.Current = Cursors.WaitCursor
                ' A freshly opened recordset is already on its first row when it has any, so this
                ' loop starts reading from that row.
                Do Until rs.EOF
                    Dim clsFS40 As New FS40TYPE
                    clsFS40.FS40010R = rs.Fields("FS40010").Value
                    clsFS40.FS40020R = rs.Fields("FS40020").Value
                    FS40ArrayList.Add(clsFS40)
                    rs.MoveNext()
                Loop
            End If
            rs.Close()
            strSQL = Nothing
            strSQL = "select * from FS49 order by FS49010"
            rs = Db.OpenRecordset(strSQL)
            FS49ArrayList.Clear()
            If rs.RecordCount <> 0 Then
                Cursor.Current = Cursors.WaitCursor
                rs.MoveFirst()
                Do Until rs.EOF
                    Dim clsFS49 As New FS49TYPE
                    clsFS49.FS49010R = rs.Fields("FS49010").Value
                    FS49ArrayList.Add(clsFS49)
                    rs.MoveNext()
                Loop
            End If
            rs.Close()
            Db.Close()
            UnSetClass(rs)
            UnSetClass(Db)
            ' Return runs before Finally, so the cursor reset below still happens on this path.
            Return True
        Catch ex As System.Exception
            closeOpenDb()
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try


    End Function
#End Region
#Region "明細"
    '-------------------------------------------------------------------------------
    '　処理概要：明細データの取得
    '　パラメタ：なし
    '-------------------------------------------------------------------------------
    Public Shared Function fetchMei(ByVal strSQL As String, ByRef FS50ArrayList As ArrayList) As Boolean

        Dim i As Long = 0
        Try

            ' The list is emptied before anything is opened, so after a failure the caller sees an
            ' empty list, or one holding only the rows read before the error.
            FS50ArrayList.Clear()
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            If rs.RecordCount <> 0 Then
                Dim oToolStripPrg As ToolStripProgressBar = MellaVex.ToolStripPrgBar
                oToolStripPrg.Visible = True
                rs.MoveLast(0)
                oToolStripPrg.Maximum = rs.RecordCount
                oToolStripPrg = Nothing

                ' Reading restarts from the first row after the MoveLast that was needed for the
                ' count.
                rs.MoveFirst()
                Do Until rs.EOF
                    Dim clsFS50 As New FS50TYPE
                    clsFS50.FS50010R = rs.Fields("FS50010").Value
                    clsFS50.FS50020R = rs.Fields("FS50020").Value
                    clsFS50.FS50030R = rs.Fields("FS50030").Value
                    clsFS50.FS50040R = rs.Fields("FS50040").Value
                    clsFS50.FS50050R = rs.Fields("FS50050").Value
                    clsFS50.FS50060R = rs.Fields("FS50060").Value
                    clsFS50.FS50070R = rs.Fields("FS50070").Value
                    clsFS50.FS50080R = rs.Fields("FS50080").Value
                    clsFS50.FS50090R = rs.Fields("FS50090").Value
                    clsFS50.FS50100R = rs.Fields("FS50100").Value
                    clsFS50.FS50110R = rs.Fields("FS50110").Value
                    clsFS50.FS50120R = rs.Fields("FS50120").Value
                    clsFS50.FS50130R = rs.Fields("FS50130").Value
                    clsFS50.FS50140R = rs.Fields("FS50140").Value
                    clsFS50.FS50150R = rs.Fields("FS50150").Value
                    clsFS50.FS50160R = rs.Fields("FS50160").Value
                    clsFS50.FS50170R = rs.Fields("FS50170").Value
                    clsFS50.FS50180R = rs.Fields("FS50180").Value
                    clsFS50.FS50190R = rs.Fields("FS50190").Value
                    clsFS50.FS50200R = rs.Fields("FS50200").Value
                    clsFS50.FS50210R = rs.Fields("FS50210").Value
                    clsFS50.FS50220R = rs.Fields("FS50220").Value
                    clsFS50.FS50230R = rs.Fields("FS50230").Value
                    clsFS50.FS50240R = rs.Fields("FS50240").Value
                    clsFS50.FS50250R = rs.Fields("FS50250").Value
                    clsFS50.FS50260R = rs.Fields("FS50260").Value
                    clsFS50.FS50270R = rs.Fields("FS50270").Value
                    FS50ArrayList.Add(clsFS50)
                    ' i counts rows copied so far. It is incremented before the progress test, so
                    ' its values run from 1 to RecordCount.
                    i += 1
                    rs.MoveNext()
                    Dim w As Single = i Mod 100
                    ' The label and bar update every 100 rows and once more on the last row. With
                    ' 250 rows they update at 100, 200 and 250, so the bar always ends at Maximum.
                    If w = 0 Or i = rs.RecordCount Then
                        MellaVex.ToolStripStatusLabelCnt.Text = CStr(i) & "件読込中です…"

                        ' Refresh repaints the label and bar. No other pending UI event runs here, so
                        ' a print preview that reads slips while it paints is not entered again.
                        MellaVex.ToolStripPrgBar.Value = CInt(i)
                        MellaVex.StatusStrip.Refresh()
                    End If
                    ' From 10,000 rows on, pending window messages are processed once every 10,000
                    ' rows (at 10,000, 20,000 and so on). The wait cursor is set again afterwards
                    ' because message handling can change it.
                    If i >= 10000 Then
                        Dim rr As Single = i Mod 10000
                        If rr = 0 Then
                            System.Windows.Forms.Application.DoEvents()
                            Cursor.Current = Cursors.WaitCursor
                        End If
                    End If
                Loop

                ' The bar and label are cleared only on this path. An empty result or an exception
                ' leaves them as they were.
                Dim oToolStripPrgEnd As ToolStripProgressBar = MellaVex.ToolStripPrgBar
                oToolStripPrgEnd.Visible = False
                oToolStripPrgEnd.Text = Nothing
                oToolStripPrgEnd = Nothing
                MellaVex.ToolStripStatusLabelCnt.Text = Nothing
                MellaVex.StatusStrip.Refresh()
                fetchMei = True
            Else
                fetchMei = False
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

    ''' <summary>
    ''' Like fetchMei, but it copies at most one row and shows no progress. It returns True when the
    ''' query has any rows, with exactly one FS50TYPE in the list.
    ''' </summary>
    Public Shared Function fetchMeiOne(ByVal strSQL As String, ByRef FS50ArrayList As ArrayList) As Boolean
        Dim RcCNT As Integer = 0
        Try

            FS50ArrayList.Clear()
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            If rs.RecordCount <> 0 Then

                rs.MoveFirst()
                Do Until rs.EOF
                    ' RcCNT becomes 1 after the first row is added, so the loop exits on its
                    ' second pass. Any further rows are never read.
                    If RcCNT = 1 Then
                        Exit Do
                    End If
                    Dim clsFS50 As New FS50TYPE
                    clsFS50.FS50010R = rs.Fields("FS50010").Value
                    clsFS50.FS50020R = rs.Fields("FS50020").Value
                    clsFS50.FS50030R = rs.Fields("FS50030").Value
                    clsFS50.FS50040R = rs.Fields("FS50040").Value
                    clsFS50.FS50050R = rs.Fields("FS50050").Value
                    clsFS50.FS50060R = rs.Fields("FS50060").Value
                    clsFS50.FS50070R = rs.Fields("FS50070").Value
                    clsFS50.FS50080R = rs.Fields("FS50080").Value
                    clsFS50.FS50090R = rs.Fields("FS50090").Value
                    clsFS50.FS50100R = rs.Fields("FS50100").Value
                    clsFS50.FS50110R = rs.Fields("FS50110").Value
                    clsFS50.FS50120R = rs.Fields("FS50120").Value
                    clsFS50.FS50130R = rs.Fields("FS50130").Value
                    clsFS50.FS50140R = rs.Fields("FS50140").Value
                    clsFS50.FS50150R = rs.Fields("FS50150").Value
                    clsFS50.FS50160R = rs.Fields("FS50160").Value
                    clsFS50.FS50170R = rs.Fields("FS50170").Value
                    clsFS50.FS50180R = rs.Fields("FS50180").Value
                    clsFS50.FS50190R = rs.Fields("FS50190").Value
                    clsFS50.FS50200R = rs.Fields("FS50200").Value
                    clsFS50.FS50210R = rs.Fields("FS50210").Value
                    clsFS50.FS50220R = rs.Fields("FS50220").Value
                    clsFS50.FS50230R = rs.Fields("FS50230").Value
                    clsFS50.FS50240R = rs.Fields("FS50240").Value
                    clsFS50.FS50250R = rs.Fields("FS50250").Value
                    clsFS50.FS50260R = rs.Fields("FS50260").Value
                    clsFS50.FS50270R = rs.Fields("FS50270").Value
                    FS50ArrayList.Add(clsFS50)
                    rs.MoveNext()
                    RcCNT += 1

                Loop
                fetchMeiOne = True
            Else
                fetchMeiOne = False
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
    ''' <summary>
    ''' strSQL must hold two queries separated by ";". The first row of the first query gives
    ''' newDate and the first row of the second gives oldDate, both from FS50040. The result
    ''' reflects only the second query. If a query returns nothing, the matching ByRef string keeps
    ''' the caller's value.
    ''' </summary>
    Public Shared Function fetchMeiFromTo(ByVal strSQL As String, ByRef newDate As String, _
                                          ByRef oldDate As String) As Boolean
        Dim RcCnt As Integer = 0
        Dim arr() As String = New String() {}
        Try
            ' Without a ";" in strSQL, arr has one element and arr(1) throws. That exception goes
            ' to the Catch below.
            arr = Split(strSQL, ";")
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(arr(0))
            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                newDate = rs.Fields("FS50040").Value
                fetchMeiFromTo = True
            Else
                fetchMeiFromTo = False
            End If
            rs.Close()
            ' The first recordset is closed above before rs is reopened on the second query over
            ' the same Db.
            rs = Db.OpenRecordset(arr(1))
            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                oldDate = rs.Fields("FS50040").Value
                fetchMeiFromTo = True
            Else
                fetchMeiFromTo = False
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
    ''' <summary>
    ''' Copies FS50040 from the first row of the query into strfirstDay and returns True. With no
    ''' rows it returns False and leaves strfirstDay unchanged.
    ''' </summary>
    Public Shared Function fetchMeiDate(ByVal strSQL As String, ByRef strfirstDay As String) As Boolean
        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                strfirstDay = rs.Fields("FS50040").Value
                fetchMeiDate = True
            Else
                fetchMeiDate = False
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
    ''' <summary>
    ''' Returns the FS50040 value of the first and last rows joined by ";", for example
    ''' "first;last". A one-row result gives the same value on both sides. No RecordCount check
    ''' comes before MoveFirst, so the caller must pass a query that returns rows.
    ''' </summary>
    Public Shared Function fetchMeiStartEnd(ByVal strSQL As String) As String
        Dim strOneData As String = Nothing
        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            rs.MoveFirst()
            ' Concatenating with & turns the field value into its string form before the separator
            ' is added.
            strOneData = rs.Fields("FS50040").Value & ";"
            rs.MoveLast(0)
            strOneData = strOneData & rs.Fields("FS50040").Value
            rs.Close()
            Db.Close()
            UnSetClass(rs)
            UnSetClass(Db)

            Return strOneData
        Catch ex As System.Exception
            closeOpenDb()
            Throw
        End Try
    End Function
    '-------------------------------------------------------------------------------
    '　処理概要：明細データの件数取得
    '　パラメタ：なし
    '-------------------------------------------------------------------------------
    Public Shared Function fetchMeiDataCnt(ByVal strSQL As String, ByRef strLastDate As String) As Long
        ' Returns the number of rows the query yields and writes the last row's FS50040 into
        ' strLastDate. With no rows it returns 0 and strLastDate keeps the caller's value.
        Dim RcCNT As Long = 0

        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            If rs.RecordCount <> 0 Then
                ' MoveLast both makes RecordCount the full count and places the cursor on the row
                ' whose FS50040 is returned.
                rs.MoveLast(0)
                RcCNT = rs.RecordCount
                strLastDate = rs.Fields("FS50040").Value
            End If
            rs.Close()
            Db.Close()
            UnSetClass(rs)
            UnSetClass(Db)
            Return RcCNT
        Catch ex As System.Exception
            closeOpenDb()
            Throw
        End Try
    End Function
#End Region
#Region "購買"
    '-------------------------------------------------------------------------------
    '　処理概要：購買データの取得
    '　パラメタ：なし
    'FZ60010	呼出番号	受取
    'FZ60020	伝票番号	Artemisのみ
    'FZ60030	得意先コード	受取
    'FZ60040	受注数量	賞味期限 　　　有 
    'FZ60050	実行数量	未使用　   No
    'FZ60060	配分数量		      No
    'FZ60070	日付		          No
    'FZ60080	仕入先コード	受取
    '-------------------------------------------------------------------------------
    Public Shared Function fetchFZ60(ByVal strSQL As String, ByRef FZ60ArrayList As ArrayList) As Boolean
        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            FZ60ArrayList.Clear()
            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                Do Until rs.EOF
                    Dim clsFZ60 As New FZ60TYPE
                    clsFZ60.FZ60010R = rs.Fields("FZ60010").Value
                    clsFZ60.FZ60020R = rs.Fields("FZ60020").Value
                    clsFZ60.FZ60030R = rs.Fields("FZ60030").Value
                    clsFZ60.FZ60040R = rs.Fields("FZ60040").Value
                    clsFZ60.FZ60050R = rs.Fields("FZ60050").Value
                    clsFZ60.FZ60060R = rs.Fields("FZ60060").Value
                    clsFZ60.FZ60070R = rs.Fields("FZ60070").Value
                    clsFZ60.FZ60080R = rs.Fields("FZ60080").Value
                    FZ60ArrayList.Add(clsFZ60)
                    rs.MoveNext()
                Loop
                fetchFZ60 = True
            Else
                fetchFZ60 = False
            End If
            ' Each row is copied whole, so the list holds independent objects and does not depend
            ' on rs after it closes.
            rs.Close()
            Db.Close()
            UnSetClass(rs)
            UnSetClass(Db)
        Catch ex As System.Exception
            closeOpenDb()
            Throw
        End Try
    End Function
#End Region
End Class
