Option Strict Off
Option Explicit On

Partial Public Class FETCHCLS

    ''' <summary>
    ''' 更新SQLの実行
    ''' </summary>
    ''' <param name="strSQL">「;」区切りの更新SQL(一括して一つのトランザクションで実行)</param>
    ''' <param name="strTbl">呼び出し元が保持するテーブル名</param>
    ''' <param name="arrList">呼び出し元が保持するそのテーブルのリスト(更新後に空にして再読込させる)</param>
    ''' <returns>成功:True 失敗(全て取消):False</returns>
    Public Shared Function exeSQL(ByVal strSQL As String, ByVal strTbl As String, ByRef arrList As ArrayList) As Boolean
        Dim strSQLs() As String = New String() {}
        Dim i As Integer = 0
        ' An empty or Nothing batch counts as success without opening the database, so a builder
        ' such as 商品台帳更新SQL that returns Nothing can be passed straight in.
        If String.IsNullOrEmpty(strSQL) Then Return True
        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            Call DbEngine.BeginTrans()
            ' The batch is cut at every ";", so no statement may hold a semicolon inside a quoted
            ' value; "a;b;" gives three entries, the last one empty.
            strSQLs = Split(strSQL, ";")
            Try
                For i = 0 To UBound(strSQLs)
                    ' Skips the empty pieces left by a trailing or doubled ";".
                    If Trim(strSQLs(i)) = "" Then Continue For
                    Db.Execute(strSQLs(i))
                Next i
                Call DbEngine.CommitTrans()
            Catch ex As Exception
                ' A failure in any statement undoes every earlier statement of the batch, so the
                ' database is left as it was before the call.
                Call DbEngine.Rollback()
                Db.Close()
                Call UnSetClass(Db)
                Return False
            End Try
            Db.Close()
            Call UnSetClass(Db)
            ' The caller's list is cleared only after a commit, and only when a table name is
            ' given, so the caller reloads it from the database.
            If strTbl <> Nothing And Not arrList Is Nothing Then arrList.Clear()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' データ存在チェック
    ''' </summary>
    ''' <returns>該当データあり:True</returns>
    Public Shared Function existCheck(ByVal strSQL As String) As Boolean
        Return tranExist(strSQL)
    End Function

    ''' <summary>
    ''' 名称取得(itemNameの値、該当なしは空文字)
    ''' </summary>
    Public Shared Function NameSet(ByVal strSQL As String) As String
        Dim strName As String = ""
        Try
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            ' Only the first row's itemName is read, so the query must return a column of that
            ' name; with no rows the result stays "".
            If rs.RecordCount <> 0 Then
                strName = rs.Fields("itemName").Value
            End If
            rs.Close()
            Db.Close()
            Call UnSetClass(rs)
            Call UnSetClass(Db)
            Return strName
        Catch ex As Exception
            closeOpenDb()
            Throw
        End Try
    End Function

    ''' <summary>
    ''' データベースの最適化(未使用領域を解放してファイルを縮小する)
    ''' </summary>
    ''' <param name="strPath">データベースのフォルダ</param>
    Public Shared Function mdbOpt(ByVal strPath As String) As Boolean
        Try
            ' The path comes from strPath joined with hk.mdb rather than from DBNAME().
            Db = DbEngine.OpenDatabase(filePathName(strPath, "hk.mdb"), False, False, ";pwd=" & GetPassWord())
            Db.Execute("vacuum")
            Db.Close()
            Call UnSetClass(Db)
            Return True
        Catch ex As Exception
            If Not Db Is Nothing Then Db.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 伝票入力で選択画面を開けるか(取引先・商品・備考のデータ有無)
    ''' </summary>
    ''' <param name="tkDataExist">(0)得意先 (1)仕入先</param>
    ''' <param name="syDataExist">商品</param>
    ''' <param name="bkDataExist">備考</param>
    ''' <returns>全てのデータあり:True</returns>
    Public Shared Function 伝票入力データExist(ByRef tkDataExist() As Boolean, ByRef syDataExist As Boolean, ByRef bkDataExist As Boolean) As Boolean
        ' tkDataExist must hold at least two elements, and each flag is set separately so the
        ' caller can tell which table is empty.
        tkDataExist(0) = tranExist("select FT10010 from FT10")
        tkDataExist(1) = tranExist("select FS10010 from FS10")
        syDataExist = tranExist("select FS30010 from FS30")
        bkDataExist = tranExist("select FS48010 from FS48")
        ' True only when all four tables returned rows.
        Return tkDataExist(0) And tkDataExist(1) And syDataExist And bkDataExist
    End Function

End Class
