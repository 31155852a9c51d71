' Reads the company row, the product rows and their detail rows out of a password-protected Access
' file, and can also create that file. The file's folder comes from the PATH key of
' artemis_sys.ini beside the executable, and the password comes from its PASS_WORD key. Each read
' method builds the file name with DBNAME, opens the shared Db and reads through the shared rs. It
' closes both before returning, or calls closeOpenDb and rethrows on an exception. Because Db and
' rs are Shared, overlapping calls would overwrite each other's connection and cursor.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class FETCHCLS
    ''' <summary>
    ''' Holds the connection of whichever read is running; each read method assigns it on entry and
    ''' closes it before leaving.
    ''' </summary>
    Private Shared Db As DAO.Database
    ''' <summary>
    ''' Cursor of the current query; a method reassigns it for a second query only after closing the
    ''' first.
    ''' </summary>
    Private Shared rs As DAO.Recordset
    ''' <summary>
    ''' A single engine instance serves CreateDatabase and every OpenDatabase call in the class.
    ''' </summary>
    Private Shared DbEngine As DAO.DBEngine = New DAO.DBEngineClass
    ''初回データ取込日
    Public Shared FS50FirstDate As String = Nothing

    ''' <summary>
    ''' データベースの生成
    ''' </summary>
    Public Shared Function dbCreate() As Boolean
        Try
            ' The pwd set here at creation is the ini's PASS_WORD (GetPassWord), which every
            ' OpenDatabase call in this class passes too.
            DbEngine.CreateDatabase(DBNAME, ";LANGID=0x0411;CP=932;COUNTRY=0;pwd=" & GetPassWord())
            UnSetClass(DbEngine)
            ' Forces a collection and blocks until pending finalizers have run before reporting
            ' success.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    '''   実行ファイルのフルパスを取得する
    ''' </summary>
    Public Shared Function GetAppPath() As String
        ' Uses the entry assembly's location, so the ini is looked up beside the running
        ' executable, not in the current directory; GetEntryAssembly gives Nothing when there is
        ' no managed entry point, and then errProc is called and Nothing returned.
        Dim asm As System.Reflection.Assembly = _
            System.Reflection.Assembly.GetEntryAssembly()
        If Not asm Is Nothing Then
            GetAppPath = System.IO.Path.GetDirectoryName(asm.Location)
        Else
            GetAppPath = Nothing
            errProc("FETCHCLS-GetMDBPath", "実行ファイルのフルパスを取得できません")
        End If
    End Function

    ''' <summary>
    '''   データベースのパスを取得する
    ''' </summary>
    Public Shared Function GetPath() As String
        Dim strINIInfo As String = Nothing
        ' Returns the raw PATH value, without the file name appended and without an empty check;
        ' the read methods build their path through DBNAME instead.
        Try
            ''iniファイルからDB所在を読み込みます
            strINIInfo = IniFileRead("ARTeMiS", "PATH", "", filePathName(GetAppPath, "artemis_sys.ini"))
            Return strINIInfo
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    '''   データベースのパスワードを取得する
    ''' </summary>
    Public Shared Function GetPassWord() As String
        Dim strINIInfo As String = Nothing
        ' If PASS_WORD is changed after the file exists, the value sent to OpenDatabase no longer
        ' matches the one set at creation.
        Try
            ''iniファイルからDBパスワードを読み込みます
            strINIInfo = IniFileRead("ARTeMiS", "PASS_WORD", "", filePathName(GetAppPath, "artemis_sys.ini"))
            Return strINIInfo
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' データベースのフルパスを設定する
    ''' </summary>
    Public Shared Function DBNAME() As String
        Dim strDBPath As String = Nothing
        ' Starts as Nothing so that the error branch returns Nothing after errProc has run.
        DBNAME = Nothing
        strDBPath = IniFileRead("ARTeMiS", "PATH", "", filePathName(GetAppPath, "artemis_sys.ini"))
        ' VB string comparison treats an empty string as equal to Nothing, so a blank PATH value
        ' also takes this branch.
        If strDBPath = Nothing Then
            errProc("FETCHCLS-DBNAME", "データベースのフルパスを取得できません")
        ElseIf VB.Right(strDBPath, 1) = "\" Then
            DBNAME = strDBPath & "hk.mdb"
        Else
            DBNAME = strDBPath & "\" & "hk.mdb"
        End If
    End Function

    ''' <summary>
    ''' データレコードを取得します
    ''' </summary>
    Public Shared Function initDataSet() As Boolean
        Try
            Dim strSQL As String = Nothing
            ' DBNAME and GetPassWord each read the ini file again on every call.
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())
            strSQL = "select * from FC00 where FC00010 = '1'"
            rs = Db.OpenRecordset(strSQL)
            ' In DAO, RecordCount right after opening counts only rows visited so far, so it
            ' reliably shows only whether any row exists, which is all this test needs.
            If rs.RecordCount = 0 Then
                rs.Close()
                Db.Close()
                UnSetClass(rs)
                UnSetClass(Db)
                Return False
            Else
                ' Only the first matching row is copied into class-level values. A Null column
                ' makes CStr or CSng throw, which sends control to the Catch.
                rs.MoveFirst()
                FC00040Z = CStr(rs.Fields("FC00040").Value)
                FC00050Z = CStr(rs.Fields("FC00050").Value)
                FC00060Z = CStr(rs.Fields("FC00060").Value)
                FC00070R = CStr(rs.Fields("FC00070").Value)
                FC00080R = CStr(rs.Fields("FC00080").Value)
                FC00090R = CStr(rs.Fields("FC00090").Value)
                FC00100R = CStr(rs.Fields("FC00100").Value)
                FC00110R = CStr(rs.Fields("FC00110").Value)
                FC00120R = CStr(rs.Fields("FC00120").Value)
                FC00130R = CStr(rs.Fields("FC00130").Value)
                FC00140R = CStr(rs.Fields("FC00140").Value)
                FC00150R = CStr(rs.Fields("FC00150").Value)
                FC00160R = CStr(rs.Fields("FC00160").Value)
                FC00170R = CStr(rs.Fields("FC00170").Value)
                FC00180Z = CStr(rs.Fields("FC00180").Value)
                FC00190Z = CSng(rs.Fields("FC00190").Value)
                FC00200Z = CStr(rs.Fields("FC00200").Value)
                FC00210Z = CStr(rs.Fields("FC00210").Value)
                FC00220Z = CSng(rs.Fields("FC00220").Value)
                FC00230Z = CSng(rs.Fields("FC00230").Value)
                FC00240K = CStr(rs.Fields("FC00240").Value)
                FC00250Z = CStr(rs.Fields("FC00250").Value)
                FC00260Z = CSng(rs.Fields("FC00260").Value)
                FC00270Z = CSng(rs.Fields("FC00270").Value)
                FC00280Z = CStr(rs.Fields("FC00280").Value)
                FC00290Z = CStr(rs.Fields("FC00290").Value)
                FC00300Z = CStr(rs.Fields("FC00300").Value)
                FC00310Z = CStr(rs.Fields("FC00310").Value)
                FC00320Z = CStr(rs.Fields("FC00320").Value)
                rs.Close()
                ' Reuses the same open connection for the second query; rs was closed just above.
                strSQL = Nothing
                ' Rows whose FS50260 is Null are excluded too, because a SQL comparison with Null
                ' is not true.
                strSQL = "select DISTINCT FS50040 from FS50"
                strSQL = strSQL & " where FS50260 <> '*'"
                rs = Db.OpenRecordset(strSQL)
                If rs.RecordCount <> 0 Then
                    rs.MoveFirst()
                    ' The first returned value is kept. With no rows, FS50FirstDate keeps its
                    ' previous value, Nothing on the first call.
                    FS50FirstDate = CStr(rs.Fields("FS50040").Value)
                End If

                rs.Close()
                Db.Close()
                UnSetClass(rs)
                UnSetClass(Db)
                Return True
            End If
        Catch ex As Exception
            ' Releases whatever connection is still open before the exception is rethrown to the
            ' caller.
            closeOpenDb()
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 会社テーブルのデータを取得
    ''' </summary>
    Public Shared Function fetchFC00(ByRef FC00Typ As FC00TYPE) As Boolean
        Try
            Dim strSQL As String = Nothing
            strSQL = "select * from FC00 where FC00010 = '1'"
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())
            ' Same filter as initDataSet, but the values go into the caller's structure instead of
            ' class-level fields.
            rs = Db.OpenRecordset(strSQL)
            If rs.RecordCount = 0 Then
                ' With no matching row, FC00Typ comes back exactly as the caller passed it.
                fetchFC00 = False
            Else
                rs.MoveFirst()
                ' The first two columns are converted to Long, unlike initDataSet, which does not
                ' read them.
                FC00Typ.FC00020R = CLng(rs.Fields("FC00020").Value)
                FC00Typ.FC00030R = CLng(rs.Fields("FC00030").Value)
                FC00Typ.FC00040R = CStr(rs.Fields("FC00040").Value)
                FC00Typ.FC00050R = CStr(rs.Fields("FC00050").Value)
                FC00Typ.FC00060R = CStr(rs.Fields("FC00060").Value)
                FC00Typ.FC00070R = CStr(rs.Fields("FC00070").Value)
                FC00Typ.FC00080R = CStr(rs.Fields("FC00080").Value)
                FC00Typ.FC00090R = CStr(rs.Fields("FC00090").Value)
                FC00Typ.FC00100R = CStr(rs.Fields("FC00100").Value)
                FC00Typ.FC00110R = CStr(rs.Fields("FC00110").Value)
                FC00Typ.FC00120R = CStr(rs.Fields("FC00120").Value)
                FC00Typ.FC00130R = CStr(rs.Fields("FC00130").Value)
                FC00Typ.FC00140R = CStr(rs.Fields("FC00140").Value)
                FC00Typ.FC00150R = CStr(rs.Fields("FC00150").Value)
                FC00Typ.FC00160R = CStr(rs.Fields("FC00160").Value)
                FC00Typ.FC00170R = CStr(rs.Fields("FC00170").Value)
                FC00Typ.FC00180R = CStr(rs.Fields("FC00180").Value)
                FC00Typ.FC00190R = CSng(rs.Fields("FC00190").Value)
                FC00Typ.FC00200R = CStr(rs.Fields("FC00200").Value)
                FC00Typ.FC00210R = CStr(rs.Fields("FC00210").Value)
                FC00Typ.FC00220R = CSng(rs.Fields("FC00220").Value)
                FC00Typ.FC00230R = CSng(rs.Fields("FC00230").Value)
                FC00Typ.FC00240R = CStr(rs.Fields("FC00240").Value)
                FC00Typ.FC00250R = CStr(rs.Fields("FC00250").Value)
                FC00Typ.FC00260R = CSng(rs.Fields("FC00260").Value)
                FC00Typ.FC00270R = CSng(rs.Fields("FC00270").Value)
                FC00Typ.FC00280R = CStr(rs.Fields("FC00280").Value)
                FC00Typ.FC00290R = CStr(rs.Fields("FC00290").Value)
                FC00Typ.FC00300R = CStr(rs.Fields("FC00300").Value)
                FC00Typ.FC00310R = CStr(rs.Fields("FC00310").Value)
                FC00Typ.FC00320R = CStr(rs.Fields("FC00320").Value)
                fetchFC00 = True
            End If
            ' The close steps run after both branches, so the connection is released whether a row
            ' was found or not.
            rs.Close()
            Db.Close()
            UnSetClass(rs)
            UnSetClass(Db)
        Catch ex As Exception
            closeOpenDb()
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 商品テーブルのデータを取得
    ''' </summary>
    ''' <returns>True FALSE</returns>
    Public Shared Function fetch商品データ(ByVal intDenSw As Integer _
                               , ByVal strSQL As String _
                               , ByRef FS30ArrayList As ArrayList _
                               , ByVal strCode As String _
                               , ByRef xyLafArray As ArrayList) As Boolean
        Try
            Db = DbEngine.OpenDatabase(DBNAME, False, False, ";pwd=" & GetPassWord())
            ' The caller's query runs as given, so it must return every FS30 column read below.
            rs = Db.OpenRecordset(strSQL)
            ' Cleared before filling, so an empty result leaves an empty list. An exception
            ' partway through the loop leaves the rows added so far.
            FS30ArrayList.Clear()
            If rs.RecordCount <> 0 Then
                ' Shown only while rows are being read; the Finally block restores the default
                ' cursor on every exit.
                Cursor.Current = Cursors.WaitCursor
                rs.MoveFirst()

                While Not rs.EOF
                    Dim objFS30 As New FS30TYPE
                    objFS30.FS30010R = CStr(rs.Fields("FS30010").Value)
                    objFS30.FS30020R = CStr(rs.Fields("FS30020").Value)
                    objFS30.FS30030R = CStr(rs.Fields("FS30030").Value)
                    objFS30.FS30040R = CStr(rs.Fields("FS30040").Value)
                    objFS30.FS30050R = CStr(rs.Fields("FS30050").Value)
                    objFS30.FS30060R = CStr(rs.Fields("FS30060").Value)
                    objFS30.FS30070R = CSng(rs.Fields("FS30070").Value)
                    objFS30.FS30080R = CSng(rs.Fields("FS30080").Value)
                    objFS30.FS30090R = CStr(rs.Fields("FS30090").Value)
                    objFS30.FS30100R = CStr(rs.Fields("FS30100").Value)
                    objFS30.FS30110R = CStr(rs.Fields("FS30110").Value)
                    objFS30.FS30120R = CStr(rs.Fields("FS30120").Value)
                    objFS30.FS30130R = CStr(rs.Fields("FS30130").Value)
                    FS30ArrayList.Add(objFS30)

                    rs.MoveNext()
                End While
            End If
            rs.Close()
            ' Chooses the detail table, e.g. intDenSw of 0 or 1 reads FT47, while 2 reads FS47;
            ' both fill the same list, so its element type depends on this switch.
            If intDenSw <= 1 Then
                ' Single quotes are doubled so the code stays one literal, e.g. O'Hara becomes
                ' 'O''Hara'.
                strSQL = "select * from FT47 where FT47010 = '" & Replace(strCode, "'", "''") & "'"
                ' The order is by code then FT47020, and the code is fixed by the filter, so rows
                ' come out in FT47020 order.
                strSQL = strSQL & " order by FT47010,FT47020"
                xyLafArray.Clear()
                rs = Db.OpenRecordset(strSQL)
                If rs.RecordCount <> 0 Then
                    Cursor.Current = Cursors.WaitCursor
                    rs.MoveFirst()
                    While Not rs.EOF
                        Dim objFT47 As New FT47TYPE
                        objFT47.FT47010R = CStr(rs.Fields("FT47010").Value)
                        objFT47.FT47020R = CStr(rs.Fields("FT47020").Value)
                        objFT47.FT47030R = CStr(rs.Fields("FT47030").Value)
                        objFT47.FT47040R = CSng(rs.Fields("FT47040").Value)
                        objFT47.FT47050R = CStr(rs.Fields("FT47050").Value)
                        xyLafArray.Add(objFT47)

                        rs.MoveNext()
                    End While
                End If
            Else
                strSQL = "select * from FS47 where FS47010 = '" & Replace(strCode, "'", "''") & "'"
                ' Same shape as the FT47 query, with rows ordered by FS47020 within the code.
                strSQL = strSQL & " order by FS47010,FS47020"
                xyLafArray.Clear()
                rs = Db.OpenRecordset(strSQL)
                If rs.RecordCount <> 0 Then
                    Cursor.Current = Cursors.WaitCursor
                    rs.MoveFirst()
                    While Not rs.EOF
                        Dim objFS47 As New FS47TYPE
                        objFS47.FS47010R = CStr(rs.Fields("FS47010").Value)
                        objFS47.FS47020R = CStr(rs.Fields("FS47020").Value)
                        objFS47.FS47030R = CStr(rs.Fields("FS47030").Value)
                        objFS47.FS47040R = CSng(rs.Fields("FS47040").Value)
                        objFS47.FS47050R = CStr(rs.Fields("FS47050").Value)
                        xyLafArray.Add(objFS47)

                        rs.MoveNext()
                    End While
                End If
            End If
            ' Closes whichever detail recordset was opened in either branch before the connection
            ' is released.
            rs.Close()
            Db.Close()
            UnSetClass(rs)
            UnSetClass(Db)
            Return True
        Catch ex As Exception
            closeOpenDb()
            Throw
        Finally
            ' Runs after both success and failure, so a wait cursor set in any loop never outlives
            ' the call.
            Cursor.Current = Cursors.Default
        End Try
    End Function
End Class
