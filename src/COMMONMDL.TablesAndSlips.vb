' Builds SQL strings that create two tables and seed one default row each in MDBLOCK, FC00 and
' FD00, and drives the display of one slip stored in FS50. Each builder returns the SQL text and
' runs nothing; FK00 and trZan each get a create-table and a unique-index statement joined by
' semicolons in one string. For display, 伝票DispMain first checks through FETCHCLS.GetTrDenNo that
' the slip exists, then builds a second FS50 query for 伝票DispSub. That method fills lists and a
' header record through FETCHCLS.fetchTran and passes them to 伝票DispDetails.
Option Strict Off
Option Explicit On

Imports System
Imports VB = Microsoft.VisualBasic
Partial Module COMMONMDL
    '   *********************************************************************************
    '　 機能：FK00テーブルを作成するSQL
    '　 引数：なし
    '   戻値：fk00SQL  : 実行するSQL文字列
    '   備考：なし
    '   *********************************************************************************
    Private Function fk00SQL() As String

        ' The unique index is declared with primary, so FK00010 becomes the key and two rows with
        ' the same FK00010 cannot coexist.
        Dim SQL As String

        SQL = "create table FK00("
        SQL = SQL & "FK00010 text(50) not null,"
        SQL = SQL & "FK00020 text(50) not null);"
        SQL = SQL & "create unique index FK00IX1 on FK00(FK00010) with primary;"

        fk00SQL = SQL

    End Function

    '   *********************************************************************************
    '　 機能：trZanテーブルを作成するSQL
    '　 引数：なし
    '   戻値：trZanSQL  : 実行するSQL文字列
    '   備考：なし
    '   *********************************************************************************
    Private Function trZanSQL() As String

        Dim SQL As String

        SQL = Nothing

        ' trShime is outside the unique index on trKub, trCode and trDate, so two rows that differ
        ' only in trShime collide on insert.
        SQL = "create table trZan("
        SQL = SQL & "trKub text(1) not null,"
        SQL = SQL & "trCode text(13) not null,"
        SQL = SQL & "trShime text(2) not null,"
        SQL = SQL & "trDate text(10) not null,"
        SQL = SQL & "trZan long not null);"
        SQL = SQL & "create unique index trZanIX1 on trZan(trKub,trCode,trDate) with primary;"

        trZanSQL = SQL

    End Function

    '   *********************************************************************************
    '　 機能：MDBLOCKテーブルにレコードを挿入するSQL
    '　 引数：なし
    '   戻値：MDBLOCKINS  : 実行するSQL文字列
    '   備考：なし
    '   *********************************************************************************
    Private Function MDBLOCKINS() As String

        Dim SQL As String

        SQL = Nothing

        ' The seed row has ID '1' and a single space in LIMIT_Z rather than an empty string or
        ' null.
        SQL = "insert into MDBLOCK("
        SQL = SQL & "ID,"
        SQL = SQL & "LIMIT_Z) values("
        SQL = SQL & "'1',"
        SQL = SQL & "' ');"

        MDBLOCKINS = SQL

    End Function

    '   *********************************************************************************
    '　 機能：FC00テーブルにレコードを挿入するSQL
    '　 引数：なし
    '   戻値：fc00INS  : 実行するSQL文字列
    '   備考：なし
    '   *********************************************************************************
    Private Function fc00INS() As String

        Dim SQL As String

        SQL = Nothing

        ' The column list runs from FC00010 to FC00320, 32 columns, and the values below must stay
        ' in the same order and count, one per line.
        SQL = "insert into FC00("
        SQL = SQL & "FC00010,"
        SQL = SQL & "FC00020,"
        SQL = SQL & "FC00030,"
        SQL = SQL & "FC00040,"
        SQL = SQL & "FC00050,"
        SQL = SQL & "FC00060,"
        SQL = SQL & "FC00070,"
        SQL = SQL & "FC00080,"
        SQL = SQL & "FC00090,"
        SQL = SQL & "FC00100,"
        SQL = SQL & "FC00110,"
        SQL = SQL & "FC00120,"
        SQL = SQL & "FC00130,"
        SQL = SQL & "FC00140,"
        SQL = SQL & "FC00150,"
        SQL = SQL & "FC00160,"
        SQL = SQL & "FC00170,"
        SQL = SQL & "FC00180,"
        SQL = SQL & "FC00190,"
        SQL = SQL & "FC00200,"
        SQL = SQL & "FC00210,"
        SQL = SQL & "FC00220,"
        SQL = SQL & "FC00230,"
        SQL = SQL & "FC00240,"
        SQL = SQL & "FC00250,"
        SQL = SQL & "FC00260,"
        SQL = SQL & "FC00270,"
        SQL = SQL & "FC00280,"
        SQL = SQL & "FC00290,"
        SQL = SQL & "FC00300,"
        SQL = SQL & "FC00310,"
        SQL = SQL & "FC00320) values("
        SQL = SQL & "'1',"                  'ミラーID
        ' Numbers are concatenated without quotes, so the string gets the bare literal 0 while
        ' text values keep their single quotes.
        SQL = SQL & 0 & ","                 '勘定科目方式
        SQL = SQL & 0 & ","                 '財務方式
        SQL = SQL & "'1',"                  '初期表示課税区分
        SQL = SQL & "'1988',"               '表示元号
        SQL = SQL & "'H',"                  '日付入力順序
        SQL = SQL & "' ',"                  '外貨表示位置
        SQL = SQL & "' ',"                  '新年号マスク
        SQL = SQL & "' ',"                  '旧年号マスク
        SQL = SQL & "' ',"                  '西暦マスク1
        SQL = SQL & "' ',"                  '2
        SQL = SQL & "' ',"                  '3
        SQL = SQL & "' ',"                  '4
        SQL = SQL & "' ',"                  '5
        SQL = SQL & "' ',"                  '6
        SQL = SQL & "' ',"                  '7
        SQL = SQL & "' ',"                  '8
        SQL = SQL & "'2',"                  '数字入力開始書式
        ' 8 goes in unquoted as a number, unlike the quoted '2' on the line before, so the two
        ' fields are written with different literal kinds.
        SQL = SQL & 8 & ","                 '数字入力終了書式
        SQL = SQL & "'1',"                  '数字入力ゼロ補完
        SQL = SQL & "' ',"                  '数値表示方法
        SQL = SQL & 0 & ","                 '伝票上画面表示行数 （PC版には使用しない）
        SQL = SQL & 0 & ","                 '末尾集計表示行数　 （PC版には使用しない）
        SQL = SQL & "'3',"                  '資金繰表　適用種類
        SQL = SQL & "' ',"                  '開始科目種類
        SQL = SQL & 0 & ","                 '開始科目コード
        SQL = SQL & 0 & ","                 '終了科目コード
        SQL = SQL & "'31',"                 '資金繰表　月数
        SQL = SQL & "'1',"                  '資金繰表　科目表示
        SQL = SQL & "'1',"                  '伝票番号方式　初期値
        SQL = SQL & "'1',"                  '伝票方式　初期値
        SQL = SQL & "'0');"                 '伝票日付方式 0>最終 1>ポップ 2>デフォルト日付で固定

        fc00INS = SQL

    End Function

    '   *********************************************************************************
    '　 機能：fd00テーブルにレコードを挿入するSQL
    '　 引数：なし
    '   戻値：fd00INS  : 実行するSQL文字列
    '   備考：なし
    '   *********************************************************************************
    Private Function fd00INS() As String

        Dim SQL As String

        SQL = Nothing

        ' The seed row is key '1' followed by four unquoted zeros.
        SQL = "insert into FD00("
        SQL = SQL & "FD00010,"
        SQL = SQL & "FD00020,"
        SQL = SQL & "FD00030,"
        SQL = SQL & "FD00040,"
        SQL = SQL & "FD00050) values("
        SQL = SQL & "'1',"
        SQL = SQL & 0 & ","
        SQL = SQL & 0 & ","
        SQL = SQL & 0 & ","
        SQL = SQL & 0 & ");"

        fd00INS = SQL

    End Function

    ''' <summary>
    ''' Returns an error message when the slip is missing or cannot be shown; on success the result
    ''' is never assigned, so the caller gets Nothing.
    ''' </summary>
    Public Function 伝票DispMain(ByVal lngDenKey As Long, _
                                   ByVal strDenKub As String) As String

        Dim sql As String
        Dim strMsg As String
        Dim strTblKey(3) As String

        ' strDenKub is a string used as the array index. With Option Strict Off it is converted
        ' implicitly, so "0" selects "1" and "3" selects "4". A value outside 0 to 3 or a
        ' non-numeric value throws, and the Catch below rethrows it.
        strTblKey(0) = "1"      '伝票
        strTblKey(1) = "2"      '仕訳
        strTblKey(2) = "3"      '付箋
        strTblKey(3) = "4"      '処理情報

        Try

            sql = Nothing
            strMsg = Nothing
            '****************************
            '仕訳の存在チェック
            '****************************
            sql = "select * from FS50 where FS50010 =" & "'" & strTblKey(strDenKub) & "'"
            ' lngDenKey is appended as a bare number while the table key is quoted.
            sql = sql + " and FS50050 = " & lngDenKey
            ' The existence check skips rows whose FS50260 is '*'.
            sql = sql & " and FS50260 <> '*'"
            sql = sql & " order by FS50050,FS50060"

            ' Only a result of -1 from GetTrDenNo counts as not found; any other value lets
            ' display continue.
            If FETCHCLS.GetTrDenNo(sql) = -1 Then

                strMsg = "指定された伝票がありません。"
                伝票DispMain = strMsg

                Exit Function

            End If

            sql = Nothing
            '****************************
            '表示　ＳＱＬ
            '****************************
            '伝票表示　ＳＱＬ（見出し部）
            sql = "select * from FS50 where FS50010 =" & "'" & strTblKey(strDenKub) & "'"
            sql = sql + " and FS50050 = " & lngDenKey
            '繰越以外
            sql = sql & " and FS50060 <> " & 99
            sql = sql & " and FS50120 <> 'zeicode'"
            '伝票日付順、伝票内行番号順に取得
            sql = sql & " order by FS50050,FS50060"

            ' A False result from 伝票DispSub is turned into the message string here.
            If Not 伝票DispSub(sql, strDenKub) Then

                strMsg = "データ表示に失敗しました。"
                伝票DispMain = strMsg

            End If

        Catch exp As Exception

            Throw

        End Try

    End Function

    Private Function 伝票DispSub(ByVal strSQL As String, _
                                 ByVal strDenKub As String) As Boolean

        ' fetchTran fills these four containers. Only hedData, fs51Data and fs52Data are passed on
        ' to 伝票DispDetails.
        Dim fs50Data As New ArrayList
        Dim fs51Data As ArrayList
        Dim fs52Data As ArrayList
        Dim hedData As FETCHCLS.hedType
        Dim lngIdx As Integer

        hedData = New FETCHCLS.hedType
        fs51Data = New ArrayList
        fs52Data = New ArrayList
        lngIdx = 0
        ' Any exception raised inside is caught and turned into a False result, unlike 伝票DispMain,
        ' which rethrows.
        Try

            伝票DispSub = True

            ' When the fetch fails, errProc reports it and the method exits without reaching
            ' 伝票DispDetails.
            If Not FETCHCLS.fetchTran(strSQL, strDenKub, fs50Data, fs51Data, hedData, fs52Data) Then

                errProc("COMMONMDL-伝票DispSub", "トランザクション取得に失敗しました。")

                Exit Function

            End If

            ' A display failure is reported through errProc with the method name and a message,
            ' and execution then falls through to the end.
            If Not 伝票DispDetails(hedData, fs51Data, fs52Data, strDenKub) Then

                errProc("COMMONMDL-伝票DispSub", "データ表示に失敗しました。")

            End If

        Catch ex As Exception

            伝票DispSub = False

        End Try

    End Function

End Module
