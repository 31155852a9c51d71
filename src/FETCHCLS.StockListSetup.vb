Option Strict Off
Option Explicit On

Partial Public Class FETCHCLS

    '-----------------------------------------------------------------------------------
    '機能      :商品データ(FS30)から在庫データを作成する
    '
    '返り値    :True  -> 商品データあり
    '
    '機能説明  :strSQL(FS30の検索文)の商品を在庫クラス(Zaiko)にしてzaikoArrayListへ格納
    '
    '備考      :単価は仕入単価(FS30080)を初期値とする
    '-----------------------------------------------------------------------------------
    Public Shared Function zaikoSet(ByVal strSQL As String, ByRef zaikoArrayList As ArrayList) As Boolean
        ' Builds one Zaiko per row of the caller's query and appends them in recordset order, so
        ' the caller's SELECT must return FS30010, FS30020, FS30030, FS30110 and FS30080 or the
        ' Fields lookups fail.
        Try
            ' The list is cleared first, so on return it holds only this query's rows, and it
            ' stays empty whenever False is returned.
            zaikoArrayList.Clear()
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                Do Until rs.EOF
                    Dim clsZaiko As New Zaiko
                    clsZaiko.zaiCode = rs.Fields("FS30010").Value       '商品コード
                    clsZaiko.zaiBunCode = rs.Fields("FS30020").Value    '分類コード
                    clsZaiko.zaiName = rs.Fields("FS30030").Value       '商品名
                    clsZaiko.zaiTana = rs.Fields("FS30110").Value       '棚番
                    clsZaiko.zaiTanka = rs.Fields("FS30080").Value      '仕入単価
                    ' Both unit prices start from the same FS30080 value, so zaiTanka and
                    ' zaiIdoTanka are equal until other code changes one of them.
                    clsZaiko.zaiIdoTanka = rs.Fields("FS30080").Value
                    zaikoArrayList.Add(clsZaiko)
                    rs.MoveNext()
                Loop
                zaikoSet = True
            Else
                zaikoSet = False
            End If
            rs.Close()
            Db.Close()
            UnSetClass(rs)
            UnSetClass(Db)
        Catch ex As System.Exception
            ' On failure, cleanup is handed to closeOpenDb and the original exception is rethrown
            ' unchanged to the caller.
            closeOpenDb()
            Throw
        End Try
    End Function

    '-----------------------------------------------------------------------------------
    '機能      :棚卸年月から集計年月までの間に集計する月があるかを判定する
    '
    '返り値    :True  -> 棚卸の翌月が集計年月より前(棚卸翌月から集計する)
    '             False -> 棚卸が集計年月の前月(集計年月のみ集計する)
    '-----------------------------------------------------------------------------------
    Public Shared Function zaikoSyu(ByVal strDate As String, ByVal strDate2 As String) As Boolean
        Dim nextDate As String = Nothing
        Try
            '棚卸年月の翌月
            nextDate = Format(DateAdd("m", 1, CDate(Left(cnvSeireki(strDate2), 7) & sMark & "01")), "yyyy/MM")
            ' The comparison is on strings, which orders correctly only because both sides share
            ' the same zero-padded year, separator and month layout; a stocktake one month before
            ' the target gives a next month equal to the target and so False, while a stocktake
            ' two months before gives a next month earlier than the target and so True.
            Return nextDate < Left(cnvSeireki(strDate), 7)
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    '-----------------------------------------------------------------------------------
    '機能      :ﾌｧｲﾙ物理名がすべて使用可能かをﾁｪｯｸする(FS30010)
    '
    '返り値    :True  -> チェックOK
    '-----------------------------------------------------------------------------------
    Public Shared Function chkSyCode() As Boolean
        Dim strTmp As String
        Dim strSQL As String = Nothing

        Try
            ' Starts as passing, so an empty FS30 table returns True.
            chkSyCode = True

            Dim strNG() As String = New String() {":", "\", "/", "?", "*", "[", "]"}

            strSQL = "select * from FS30"
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())
            rs = Db.OpenRecordset(strSQL)
            If rs.RecordCount <> 0 Then
                rs.MoveFirst()
                ' The first code containing any of the seven characters sets False; Exit For
                ' leaves the character scan, MoveNext still runs, and the Until test then stops
                ' the loop, so later rows are not checked.
                Do Until rs.EOF Or chkSyCode = False
                    For Each strTmp In strNG
                        If InStr(CStr(rs.Fields("FS30010").Value), strTmp) > 0 Then
                            chkSyCode = False
                            Exit For
                        End If
                    Next strTmp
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

End Class
