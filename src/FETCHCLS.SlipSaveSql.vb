' Builds SQL text and runs upkeep jobs for the slip entry, postal code import and database
' property screens. The price book routine reads up to ten product code and unit price rows from
' the selected tab of frmInpDen and returns semicolon-joined insert or update statements for FT47
' or FS47. The slip number helpers pick an FD00 counter column by the same tab index. The postal
' import streams a CSV from the application folder into ziptb inside one transaction while
' updating a progress bar. The property routine fills frmProperty with file facts and row counts
' from mdbDataCnt, which, like the postal import and mdbDataDate, assigns the class-level Db and
' rs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Public Class FETCHCLS

''' <summary>
''' Returns statements for FT47 when tab 0 is selected and for FS47 when tab 2 is selected; any
''' other tab returns Nothing. FS30IndexArray must hold codes at the same positions as their rows in
''' FS30ArrayList, and xyLafArrayList holds the existing price rows. Each statement ends with ';',
''' so the result can be run as one batch.
''' </summary>
Private Shared Function 商品台帳更新SQL(ByRef FS30ArrayList As System.Collections.ArrayList, ByRef FS30IndexArray As System.Collections.ArrayList, ByRef xyLafArrayList As System.Collections.ArrayList, ByVal denDate As String) As String
    Dim flg As String = Nothing
    Dim i As Integer = 0
    Dim j As Integer = 0
    Dim IFS30 As Long = 0
    ' Holds the existing rows' product codes in the same order as xyLafArrayList, so an IndexOf
    ' result here also indexes xyLafArrayList.
    Dim FT47 As New System.Collections.ArrayList()
    Dim IFT47 As Long = 0
    Dim strDate As String = Nothing
    Dim strSCode() As String = New String() {}
    Try
        With frmInpDen
            Select Case .DenTab.SelectedIndex
                Case 0      '売上明細
                    For i = 0 To xyLafArrayList.Count - 1
                        FT47.Add(xyLafArrayList.Item(i).FT47020R)
                    Next
                    ' First pass: collects the non-empty codes in row order, so rows 1 and 3
                    ' holding "A" and "B" give strSCode = {"A","B"}.
                    i = 1
                    Do
                        If .uriPage.Controls("uriSyCode" & i).Text <> Nothing Then
                            ReDim Preserve strSCode(j)
                            strSCode(j) = .uriPage.Controls("uriSyCode" & i).Text
                            j = j + 1
                        End If
                        i = i + 1
                    Loop Until i > 10
                    flg = Nothing
                    ' j is counted again so it holds this row's 1-based position among the filled
                    ' rows, which is the position syArrayCheck expects in strSCode.
                    j = 0
                    For i = 1 To 10
                        If .uriPage.Controls("uriSyCode" & i).Text <> Nothing Then
                            j = j + 1
                            ' Codes absent from FS30IndexArray are skipped and produce no SQL.
                            IFS30 = FS30IndexArray.IndexOf(Trim(.uriPage.Controls("uriSyCode" & i).Text))
                            If IFS30 <> -1 Then
                                IFT47 = FT47.IndexOf(Trim(.uriPage.Controls("uriSyCode" & i).Text))
                                ' New code: an insert is added only for its first appearance on
                                ' the slip. For rows "A","B","A", the third row has j=3,
                                ' syArrayCheck finds "A" in strSCode(0..1), and only one insert is
                                ' made.
                                If IFT47 = -1 Then
                                    If syArrayCheck(.uriPage.Controls("uriSyCode" & i).Text, j, strSCode) Then
                                        flg = flg & "insert into FT47(FT47010,FT47020,FT47030,FT47040,FT47050) values("
                                        flg = flg & "'" & Replace(Trim(.txtTrCode.Text), "'", "''") & "',"
                                        flg = flg & "'" & Replace(Trim(.uriPage.Controls("uriSyCode" & i).Text), "'", "''") & "',"
                                        flg = flg & "'" & Replace(FS30ArrayList.Item(IFS30).FS30020R & "", "'", "''") & "'" & ","
                                        ' CSng throws on empty or non-numeric price text, and the
                                        ' Catch below passes the exception on to the caller.
                                        flg = flg & CSng(.uriPage.Controls("uriTanka" & i).Text) & ","
                                        ' The start date is today's date converted to text in the
                                        ' current culture's format.
                                        flg = flg & "'" & Date.Today & "');"
                                    End If
                                Else
                                    ' An existing row changes only when the entered price is
                                    ' positive and differs from the stored one. VB And evaluates
                                    ' both sides, so both CSng calls always run.
                                    If CSng(.uriPage.Controls("uriTanka" & i).Text) > 0 _
                                    And xyLafArrayList.Item(IFT47).FT47040R <> CSng(.uriPage.Controls("uriTanka" & i).Text) Then
                                        ' This is a string comparison. The stored date is kept
                                        ' unless it sorts before the slip date, so an update never
                                        ' moves the date earlier.
                                        If xyLafArrayList.Item(IFT47).FT47050R < Trim(denDate) Then
                                            strDate = denDate
                                        Else
                                            strDate = xyLafArrayList.Item(IFT47).FT47050R
                                        End If
                                        flg = flg & "update FT47 set FT47040 = " & CSng(.uriPage.Controls("uriTanka" & i).Text) & ","
                                        flg = flg & "FT47050 = '" & strDate & "'"
                                        flg = flg & " where FT47010 = '" & Replace(Trim(.txtTrCode.Text), "'", "''") & "'"
                                        flg = flg & " and FT47020 = '" & Replace(Trim(.uriPage.Controls("uriSyCode" & i).Text), "'", "''") & "';"
                                    End If
                                End If
                            End If
                        End If
                    Next
                ' Mirrors case 0, using the shi* controls, FS47 columns and FS47... row fields.
                Case 2      '支払明細
                    For i = 0 To xyLafArrayList.Count - 1
                        FT47.Add(xyLafArrayList.Item(i).FS47020R)
                    Next
                    flg = Nothing
                    i = 1
                    Do
                        If .shiPage.Controls("shiSyCode" & i).Text <> Nothing Then
                            ReDim Preserve strSCode(j)
                            strSCode(j) = .shiPage.Controls("shiSyCode" & i).Text
                            j = j + 1
                        End If
                        i = i + 1
                    Loop Until i > 10
                    flg = Nothing
                    j = 0
                    For i = 1 To 10
                        If .shiPage.Controls("shiSyCode" & i).Text <> Nothing Then
                            j = j + 1
                            IFS30 = FS30IndexArray.IndexOf(Trim(.shiPage.Controls("shiSyCode" & i).Text))
                            If IFS30 <> -1 Then
                                IFT47 = FT47.IndexOf(Trim(.shiPage.Controls("shiSyCode" & i).Text))
                                If IFT47 = -1 Then
                                    If syArrayCheck(.shiPage.Controls("shiSyCode" & i).Text, j, strSCode) Then
                                        flg = flg & "insert into FS47(FS47010,FS47020,FS47030,FS47040,FS47050) values("
                                        flg = flg & "'" & Replace(Trim(.txtTrCode.Text), "'", "''") & "',"
                                        flg = flg & "'" & Replace(Trim(.shiPage.Controls("shiSyCode" & i).Text), "'", "''") & "',"
                                        flg = flg & "'" & Replace(FS30ArrayList.Item(IFS30).FS30020R & "", "'", "''") & "'" & ","
                                        flg = flg & CSng(.shiPage.Controls("shiTanka" & i).Text) & ","
                                        flg = flg & "'" & Date.Today & "');"       '適用開始日
                                    End If
                                Else
                                    If CSng(.shiPage.Controls("shiTanka" & i).Text) > 0 _
                                    And xyLafArrayList.Item(IFT47).FS47040R <> CSng(.shiPage.Controls("shiTanka" & i).Text) Then
                                        If xyLafArrayList.Item(IFT47).FS47050R < Trim(denDate) Then
                                            strDate = denDate
                                        Else
                                            strDate = xyLafArrayList.Item(IFT47).FS47050R
                                        End If
                                        flg = flg & "update FS47 set FS47040 = " & CSng(.shiPage.Controls("shiTanka" & i).Text) & ","
                                        flg = flg & "FS47050 = '" & strDate & "'"
                                        flg = flg & " where FS47010 = '" & Replace(Trim(.txtTrCode.Text), "'", "''") & "'"
                                        flg = flg & " and FS47020 = '" & Replace(Trim(.shiPage.Controls("shiSyCode" & i).Text), "'", "''") & "';"
                                    End If
                                End If
                            End If
                        End If
                    Next
            End Select
            商品台帳更新SQL = flg
        End With
    Catch ex As Exception
        Throw
    End Try

End Function

''' <summary>
''' Returns a two-statement batch: it increments one FD00 counter in the row keyed '1', then selects
''' that counter as denNo. Because the select runs after the update, the number read back is the
''' incremented one. Tab 0 maps to FD00020, 1 to FD00030, 2 to FD00040, and any other index to
''' FD00050.
''' </summary>
Private Shared Function denNoUpdSQL() As String
    Dim strSQL As String = Nothing
    Try
        With frmInpDen
            If .DenTab.SelectedIndex = 0 Then                       '納品書
                strSQL = "update FD00 set FD00020 = FD00020 + 1"    'update
                strSQL = strSQL & " where FD00010 = '1';"
                strSQL = strSQL & "select FD00020 as denNo from FD00 where FD00010 = '1'"
            ElseIf .DenTab.SelectedIndex = 1 Then                   '受領書
                strSQL = "update FD00 set FD00030 = FD00030 + 1"    'update
                strSQL = strSQL & " where FD00010 = '1';"
                strSQL = strSQL & "select FD00030 as denNo from FD00 where FD00010 = '1'"
            ElseIf .DenTab.SelectedIndex = 2 Then                   '御請求書
                strSQL = "update FD00 set FD00040 = FD00040 + 1"    'update
                strSQL = strSQL & " where FD00010 = '1';"
                strSQL = strSQL & "select FD00040 as denNo from FD00 where FD00010 = '1'"
            Else                                                    '領収書
                strSQL = "update FD00 set FD00050 = FD00050 + 1"    'update
                strSQL = strSQL & " where FD00010 = '1';"
                strSQL = strSQL & "select FD00050 as denNo from FD00 where FD00010 = '1'"
            End If
            denNoUpdSQL = strSQL
        End With
    Catch ex As Exception
        Throw
    End Try
End Function

''' <summary>
''' Uses the same tab-to-column mapping as denNoUpdSQL but only reads the counter, aliased DenNo,
''' without changing it.
''' </summary>
Private Shared Function denNoSQL() As String
    Dim strSQL As String = Nothing
    Try
        With frmInpDen
            If .DenTab.SelectedIndex = 0 Then                       '納品書
                strSQL = "select FD00020 as DenNo from FD00 where FD00010 = '1'"
            ElseIf .DenTab.SelectedIndex = 1 Then                   '受領書
                strSQL = "select FD00030 as DenNo from FD00 where FD00010 = '1'"
            ElseIf .DenTab.SelectedIndex = 2 Then                   '御請求書
                strSQL = "select FD00040 as DenNo from FD00 where FD00010 = '1'"
            Else                                                    '領収書
                strSQL = "select FD00050 as DenNo from FD00 where FD00010 = '1'"
            End If
            denNoSQL = strSQL
        End With
    Catch ex As Exception
        Throw
    End Try
End Function

''' <summary>
''' Returns "1" when opUri is checked, "2" when opHen is checked, and "3" otherwise, including when
''' neither is checked.
''' </summary>
Private Shared Function trKub() As String
    Dim strTr As String = Nothing
    Try
        With frmInpDen
            If .opUri.Checked = True Then
                strTr = "1"
            ElseIf .opHen.Checked = True Then
                strTr = "2"
            Else
                strTr = "3"
            End If
            Return strTr
        End With
    Catch ex As Exception
        Throw
    End Try
End Function

''' <summary>
''' Returns False when syCode equals any of the first i-1 entries of strSyArray, where i is the
''' 1-based position of syCode. When i is 1 or less, nothing is scanned and the result is True.
''' </summary>
Private Shared Function syArrayCheck(ByVal syCode As String, ByVal i As Integer, ByRef strSyArray() As String) As Boolean
    Dim j As Integer = 0
    Try
        If i > 1 Then
            For j = 0 To i - 2
                If strSyArray(j) = syCode Then
                    syArrayCheck = False
                    Exit Function
                End If
            Next
        End If
        syArrayCheck = True
    Catch ex As Exception
        Throw
    End Try
End Function

''' <summary>
''' Splits strEndDay by sMark into year, month and day parts and builds year, month and strShime
''' joined by sMark. If strShime sorts before the day part as text, the month is first advanced by
''' one. Example: parts Y, "05", "20" with strShime "15" give the month after May with day "15".
''' </summary>
Private Shared Function strShimeDay(ByVal strEndDay As String, ByVal strShime As String) As String
    Dim strDate() As String = New String() {}
    Dim flg As String = Nothing
    Try
        strDate = Split(strEndDay, sMark)
        If strShime < strDate(2) Then
            '当月データ
            strEndDay = DateAdd("m", 1, strEndDay)
            strDate = Split(strEndDay, sMark)
        End If
        flg = strDate(0) & sMark
        flg = flg & strDate(1) & sMark
        flg = flg & strShime
        strShimeDay = flg
    Catch ex As Exception
        Throw
    End Try
End Function

    ''' <summary>
    ''' Imports postal rows into ziptb and returns True when done. An exception reaching the outer
    ''' handler is logged through errProc, and the function then returns False by default.
    ''' </summary>
    Public Shared Function 郵便番号データ生成() As Boolean
        Dim objFSO As Scripting.FileSystemObject       'csvファイル
        Dim objTStream As Scripting.TextStream
        Dim strCsvFLName As String = Nothing
        Dim csvFLinData As Long = Nothing
        Dim strRecord As String = Nothing               'CSVレコード
        Dim strField() As String    '分割したCSVデータ
        Dim flg As String = Nothing
        Dim recCnt As Integer = 0   '件数カウンタ


        Try
            strCsvFLName = GetAppPath()
            If Microsoft.VisualBasic.Right(strCsvFLName, 1) = "\" Then
                strCsvFLName = strCsvFLName & "KEN_ALL.CSV"
            Else
                strCsvFLName = strCsvFLName & "\KEN_ALL.CSV"
            End If
            ' The line count from csvDataCnt sets the progress bar maximum and the total shown in
            ' lbCnt.
            csvFLinData = csvDataCnt(strCsvFLName)
            With frmZipIns.prgBar
                .Maximum = csvFLinData
                .Visible = True
            End With
            Cursor.Current = Cursors.WaitCursor

            'csv読込
            objFSO = New Scripting.FileSystemObject
            objTStream = objFSO.OpenTextFile(GetAppPath() & "\KEN_ALL.CSV", Scripting.IOMode.ForReading, False, Scripting.Tristate.TristateFalse)
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            ' The whole import runs in one transaction, which is committed only after the read
            ' loop ends.
            DbEngine.BeginTrans()
            flg = "create table ziptb(zipcode text(50) not null,"
            flg = flg & "kenname text(50) not null,"
            flg = flg & "shiname text(50) not null,"
            flg = flg & "choname text(50) not null)"
            Try
                ' If the create fails, for example because ziptb already exists, it is rolled back
                ' and logged, and the import still goes on to the insert loop.
                Db.Execute(flg)
            Catch ex As Exception   'すでにテーブルは作成されている場合
                DbEngine.Rollback()
                errProc("FETCHCLS-郵便番号データ生成", ex.ToString)
            End Try
            Do Until objTStream.AtEndOfStream   'テキストデータがなくなるまで
                Cursor.Current = Cursors.WaitCursor

                strRecord = objTStream.ReadLine
                ' Double quotes are stripped before splitting on commas. Fields 2, 6, 7 and 8
                ' become zipcode, kenname, shiname and choname, with single quotes doubled for the
                ' SQL literals. A line with fewer than nine fields throws in the outer handler.
                strRecord = Replace(strRecord, """", "")
                strField = Split(strRecord, ",")        'データ分割
                flg = Nothing
                flg = flg & "insert into ziptb("
                flg = flg & "zipcode,"
                flg = flg & "kenname,"
                flg = flg & "shiname,"
                flg = flg & "choname) values("
                flg = flg & "'" & Replace(strField(2), "'", "''") & "',"
                flg = flg & "'" & Replace(strField(6), "'", "''") & "',"
                flg = flg & "'" & Replace(strField(7), "'", "''") & "',"
                flg = flg & "'" & Replace(strField(8), "'", "''") & "')"
                Try
                    Db.Execute(flg)
                Catch ex As Exception   'レコードの追加に失敗した場合
                    DbEngine.Rollback()
                    errProc("FETCHCLS-郵便番号データ生成", ex.ToString)
                End Try

                ' The counter advances even when an insert failed and was logged.
                recCnt = recCnt + 1
                frmZipIns.prgBar.Value = recCnt
                frmZipIns.lbCnt.Text = "【" & Format(recCnt, "##,##0") & "/" & Format(csvFLinData, "###,##0") & "】"
                ' Lets the form repaint the bar and count text during the long loop.
                Application.DoEvents()
            Loop
            DbEngine.CommitTrans(0)
            objTStream.Close()
            objTStream = Nothing
            objFSO = Nothing
            Db.Close()
            UnSetClass(Db)
            ' After a completed import, the import button on frmMT00 is disabled.
            frmMT00.cmdZip.Enabled = False
            'KEN_ALLファイルの削除
            If frmZipIns.chkKill.Checked = True Then
                Kill(GetAppPath() & "\KEN_ALL.CSV")
            End If
            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            errProc("FETCHCLS-郵便番号データ作成", ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Fills frmProperty for the database file at strDir and returns True. Any error is passed on
    ''' to the caller.
    ''' </summary>
    Public Shared Function propertySet(ByVal strDir As String) As Boolean
        Dim fi As New System.IO.FileInfo(strDir)
        Dim db_Size As Long = fi.Length
        Dim strCrDay As String
        strCrDay = System.IO.File.GetCreationTime(strDir)
        Dim strSQL As String = Nothing
        Dim toolTip1 As New System.Windows.Forms.ToolTip()
        Dim tTip As New System.Windows.Forms.ToolTip()
        Dim toolTip2 As New System.Windows.Forms.ToolTip()
        Dim strLogDir As String = Nothing
        Dim lngArray(10) As Long

        Try
            With frmProperty
                '全開データベース名
                .txtDbPath.Text = strDir
                .txtDbPath.SelectionStart = 0
                toolTip1.SetToolTip(.txtDbPath, strDir)
                '容量
                .txtCap.Text = db_Size & "バイト" & "(" & Format(CSng(db_Size / 1048576), "##0.00") & "MB" & ")"
                .txtCrDate.Text = strCrDay.ToString
                If Microsoft.VisualBasic.Right(GetAppPath(), 1) = "\" Then
                    strLogDir = GetAppPath() & "err.Log"
                Else
                    strLogDir = GetAppPath() & "\err.Log"
                End If
                ' The error log link is enabled only when err.Log exists in the application
                ' folder.
                .linkErr.Enabled = File.Exists(strLogDir)
                '↑エラーログ存在チェック
                strSQL = "select * from FT10;"
                strSQL = strSQL & "select * from FS10;"
                strSQL = strSQL & "select * from FS30;"
                strSQL = strSQL & "select * from FS40;"
                strSQL = strSQL & "select * from FS41;"
                strSQL = strSQL & "select * from FS48;"
                strSQL = strSQL & "select * from BANK;"
                strSQL = strSQL & "select * from FS49;"
                strSQL = strSQL & "select * from FS50 where FS50010 <= '2';"
                strSQL = strSQL & "select * from FS50 where FS50010 >= '3';"
                strSQL = strSQL & "select * from trZan"
                If mdbDataCnt(strSQL, lngArray) Then
                    frmProperty.txtTk.Text = lngArray(0)
                    frmProperty.txtSh.Text = lngArray(1)
                    frmProperty.txtSy.Text = lngArray(2)
                    frmProperty.txtBun.Text = lngArray(3)
                    frmProperty.txtTan.Text = lngArray(4)
                    frmProperty.txtBk.Text = lngArray(5)
                    frmProperty.txtBank.Text = lngArray(6)
                    frmProperty.txtTana.Text = lngArray(7)
                    frmProperty.txtUri.Text = lngArray(8)
                    frmProperty.txtShi.Text = lngArray(9)
                    ' Slot 10 counts trZan rows: zero shows asterisks, and any other count shows
                    ' the compression message.
                    If lngArray(10) = 0 Then
                        frmProperty.lbCompMsg.Text = "**********"
                    Else
                        frmProperty.lbCompMsg.Text = "【データ圧縮を実行しました】"
                    End If
                End If
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Runs each ';'-separated query and stores its row count in the slot of the same index.
    ''' Queries that return no rows leave their slot unchanged, so lngDataCnt must hold at least as
    ''' many slots as there are statements. It returns True, or rethrows on error.
    ''' </summary>
    Private Shared Function mdbDataCnt(ByVal strSQL As String, ByRef lngDataCnt() As Long) As Boolean
        Dim lngCnt As Integer = 0
        Dim strSQLArray() As String = New String() {}

        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            strSQLArray = Split(strSQL, ";")
            For lngCnt = LBound(strSQLArray) To UBound(strSQLArray)
                rs = Db.OpenRecordset(strSQLArray(lngCnt))
                ' A DAO RecordCount only covers rows already visited, so MoveLast is needed to
                ' make it the full total.
                If rs.RecordCount <> 0 Then
                    rs.MoveLast()
                    lngDataCnt(lngCnt) = rs.RecordCount
                End If
            Next
            rs.Close()
            Db.Close()
            UnSetClass(rs)
            UnSetClass(Db)
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '******************************************************************************
    '機能            : 一行にて作成日取得
    '作成日付        : 2004/10/20
    '******************************************************************************
    Private Shared Function mdbDataDate(ByVal strSQL As String) As String
        ' Returns the FS50040 value of the last row of strSQL's result, or Nothing when there are
        ' no rows.
        Dim strBKdata As String = Nothing
        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            If rs.RecordCount <> 0 Then
                rs.MoveLast()
                strBKdata = rs.Fields("FS50040").Value
            End If
            rs.Close()
            Db.Close()
            UnSetClass(rs)
            UnSetClass(Db)
            Return strBKdata
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
