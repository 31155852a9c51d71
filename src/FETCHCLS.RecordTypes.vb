' Reads rows from password-protected DAO databases into lists of plain record objects, and copies
' the main database file into a backup folder. It also declares a set of public-field classes that
' hold those records and other report data. Both fetch functions follow the same sequence: clear
' the caller's list, open the database into Db, open the query into rs, copy each row into a new
' object, then close and release both. On an exception they call closeOpenDb before rethrowing. Db
' and rs are not local, so every call reuses them and one fetch must finish before another starts.
Option Strict Off
Option Explicit On

Partial Public Class FETCHCLS

    '--------------------------------------------------------
    '顧客マスターを取得
    '--------------------------------------------------------
    Public Shared Function fetchImpMei(ByVal strPathName As String, ByVal strSQL As String, ByRef FS50ArrayList As ArrayList) As Boolean
        ' Row counter used only to decide when to pump the message loop. It is Long so that a very
        ' large result set cannot overflow it.
        Dim i As Long = 0
        Try
            'DATA RESET
            FS50ArrayList.Clear()

            ' The list is emptied before the database opens, so after a failure the caller's list
            ' holds only the rows added before the error, not its earlier contents. The file path
            ' comes from the caller, and the password from GetPassWord is passed in DAO
            ' connect-string form.
            Db = DbEngine.OpenDatabase(strPathName, False, False, ";pwd=" & GetPassWord())

            'SQL実行
            rs = Db.OpenRecordset(strSQL)
            ' Only zero is tested, so a RecordCount that is still partial before MoveLast is
            ' enough to show the set is non-empty. An empty result returns False but still closes
            ' both objects below.
            If rs.RecordCount <> 0 Then
                'RECORDSET LOOP
                rs.MoveFirst()
                ' Each pass builds a fresh FS50TYPE, so the list entries are independent objects
                ' rather than one reused instance.
                Do Until rs.EOF

                    'work area
                    Dim p As New FS50TYPE

                    '各種項目をwork areaに保存（変換あり）
                    p.FS50010R = rs.Fields("FS50010").Value
                    p.FS50020R = rs.Fields("FS50020").Value
                    p.FS50030R = rs.Fields("FS50030").Value
                    p.FS50040R = rs.Fields("FS50040").Value
                    ' FS50050R is Long and FS50060R is Integer, so under Option Strict Off these
                    ' rely on implicit conversion of the field value. A value that cannot convert
                    ' throws and lands in the Catch.
                    p.FS50050R = rs.Fields("FS50050").Value
                    p.FS50060R = rs.Fields("FS50060").Value
                    p.FS50070R = rs.Fields("FS50070").Value
                    p.FS50080R = rs.Fields("FS50080").Value
                    p.FS50090R = rs.Fields("FS50090").Value
                    p.FS50100R = rs.Fields("FS50100").Value
                    p.FS50110R = rs.Fields("FS50110").Value
                    p.FS50120R = rs.Fields("FS50120").Value
                    p.FS50130R = rs.Fields("FS50130").Value
                    p.FS50140R = rs.Fields("FS50140").Value
                    p.FS50150R = rs.Fields("FS50150").Value
                    p.FS50160R = rs.Fields("FS50160").Value
                    p.FS50170R = rs.Fields("FS50170").Value
                    ' FS50180R, FS50190R and FS50210R are Single and keep only single precision.
                    ' FS50200R and FS50220R are Long.
                    p.FS50180R = rs.Fields("FS50180").Value
                    p.FS50190R = rs.Fields("FS50190").Value
                    p.FS50200R = rs.Fields("FS50200").Value
                    p.FS50210R = rs.Fields("FS50210").Value
                    p.FS50220R = rs.Fields("FS50220").Value
                    p.FS50230R = rs.Fields("FS50230").Value
                    p.FS50240R = rs.Fields("FS50240").Value
                    p.FS50250R = rs.Fields("FS50250").Value
                    p.FS50260R = rs.Fields("FS50260").Value
                    p.FS50270R = rs.Fields("FS50270").Value

                    'データをcollctionに保存
                    FS50ArrayList.Add(p)

                    ' The counter advances before MoveNext, so it always equals the number of rows
                    ' already added to the list.
                    i = i + 1
                    rs.MoveNext()

                    ' Every 10,000th row, the UI gets a chance to repaint and the wait cursor is
                    ' set again. For example, i = 20000 gives 20000 Mod 10000 = 0 and pumps
                    ' messages, while i = 15000 gives 5000 and does not. Below 10000 the outer
                    ' test skips the check entirely.
                    If i >= 10000 Then
                        Dim flg As Single = i Mod 10000
                        If flg = 0 Then
                            ' DoEvents processes queued window messages in the middle of the
                            ' fetch. Any handler that runs here sees Db and rs still open.
                            Application.DoEvents()
                            Cursor.Current = Windows.Forms.Cursors.WaitCursor
                        End If
                    End If
                Loop

                ' True means at least one row was copied. False is returned only for an empty
                ' result; every other failure arrives as an exception.
                fetchImpMei = True

            Else
                fetchImpMei = False
            End If

            'Database,recordsetクローズ
            rs.Close()
            ' The recordset is closed before the database that owns it.
            Db.Close()

            'インスタンスクリア
            Call UnSetClass(rs)
            ' UnSetClass runs only after both Close calls, so it is never handed an open object on
            ' the success path.
            Call UnSetClass(Db)

        Catch ex As Exception
            ' closeOpenDb is the cleanup when an error strikes mid-fetch, because the Close calls
            ' above are skipped. Throw, not Throw ex, keeps the original stack trace for the
            ' caller.
            closeOpenDb()
            Throw
        End Try

    End Function


    '--------------------------------------------------------
    '取引先を取得
    '--------------------------------------------------------
    Public Shared Function fetch取引先(ByVal strSQL As String, ByRef 取引先Array As ArrayList) As Boolean
        ' Unlike fetchImpMei, the database path comes from DBNAME() rather than a parameter. The
        ' cursor reset sits in Finally, so it runs on success, on an empty result and on an
        ' exception alike.
        Try
            'データクリア
            取引先Array.Clear()

            'データベース
            Db = DbEngine.OpenDatabase(DBNAME(), False, False, ";pwd=" & GetPassWord())

            'SQL実行
            rs = Db.OpenRecordset(strSQL)

            If rs.RecordCount <> 0 Then
                ' The wait cursor is set only when there are rows to read; Finally resets it in
                ' every case.
                Cursor.Current = Cursors.WaitCursor
                rs.MoveFirst() 'データの先頭行に移動します。

                'ループさせてデータを取得します。
                While rs.EOF = False '行が存在する間繰り返す。
                    ' Only four columns are read, so printFlag on each new object stays Nothing.
                    Dim W_取引先 As New 取引先

                    ' Column names must match exactly, including the full-width digits in 住所１ and
                    ' 住所２. A missing column makes Fields throw, and the Catch then closes the
                    ' database.
                    W_取引先.取引先名 = rs.Fields("取引先名").Value
                    W_取引先.郵便番号 = rs.Fields("郵便番号").Value
                    W_取引先.住所１ = rs.Fields("住所１").Value
                    W_取引先.住所２ = rs.Fields("住所２").Value

                    取引先Array.Add(W_取引先)
                    ' Without MoveNext the While condition would never change and the loop would
                    ' not end.
                    rs.MoveNext() '次の行に移動します。
                End While
                ' As in fetchImpMei, False is returned only when the query yields no rows.
                fetch取引先 = True
            Else
                fetch取引先 = False
            End If

            'データベースとレコードセットクローズ
            rs.Close()
            Db.Close()

            'インスタンスクリア
            Call UnSetClass(rs)
            Call UnSetClass(Db)

        Catch ex As Exception
            ' Same cleanup and rethrow as in fetchImpMei. The Finally block still restores the
            ' cursor afterwards.
            closeOpenDb()
            Throw
        Finally
            'カーソルを元に戻す
            Cursor.Current = Cursors.Default
        End Try
    End Function


    ''' <summary>
    ''' Copies hk.mdb from the GetPath() folder to autobk_hk.mdb in an autoBackup folder under
    ''' GetAppPath(). It returns True on success and never returns False, because every failure is
    ''' rethrown.
    ''' </summary>
    Public Shared Function autoBackup() As Boolean

        'パス設定
        Dim strGetPath As String = GetAppPath() + "\autoBackup"

        ' Both paths stay Nothing until they are built inside the Try.
        Dim strPath1 As String = Nothing
        Dim strPath2 As String = Nothing

        Try
            ' The status text and wait cursor are shown on MellaVex before any file work, so the
            ' user sees them during the copy.
            With MellaVex
                .ToolStripStatusLabelInfo.Text = "自動バックアップを実行中......"
                Cursor.Current = Cursors.WaitCursor
            End With

            ''バックアップフォルダの存在チェック
            If System.IO.Directory.Exists(strGetPath) Then
            Else
                ' MkDir creates the folder when it is missing, so the first run needs no setup; an
                ' existing folder is left as it is.
                MkDir(strGetPath)
            End If

            'コピー元路指定
            If (Right(GetPath(), 1) = "\") Then
                ' The trailing-separator check avoids a doubled backslash. A GetPath() of D:\work\
                ' or D:\work both yield D:\work\hk.mdb.
                strPath1 = GetPath() & "hk.mdb"
            Else
                strPath1 = GetPath() & "\hk.mdb"
            End If

            ' The target name is fixed, so there is only ever one backup file.
            strPath2 = strGetPath & "\autobk_hk.mdb"

            ' The True argument allows overwriting. Without it, the second run would throw
            ' IOException because the backup file already exists.
            System.IO.File.Copy(strPath1, strPath2, True)

            ' The label and cursor are reset only on this success path. After an exception they
            ' stay as set above.
            With MellaVex
                .ToolStripStatusLabelInfo.Text = Nothing
                Cursor.Current = Cursors.Default
            End With
            autoBackup = True

        Catch ex As Exception
            ' Exceptions reach the caller unchanged, and no cleanup runs here.
            Throw
        End Try

    End Function


    '共通ヘッダー
    Public Class FC00TYPE
        ''' <summary>
        ''' Holds 32 public fields and has no behaviour. Strings default to Nothing and numbers to 0
        ''' until a caller fills them. FC00190R, FC00220R, FC00230R, FC00260R and FC00270R are
        ''' Single, so they keep fractions at single precision.
        ''' </summary>
        Public FC00010R As String
        Public FC00020R As Long
        Public FC00030R As Long
        Public FC00040R As String
        Public FC00050R As String
        Public FC00060R As String
        Public FC00070R As String
        Public FC00080R As String
        Public FC00090R As String
        Public FC00100R As String
        Public FC00110R As String
        Public FC00120R As String
        Public FC00130R As String
        Public FC00140R As String
        Public FC00150R As String
        Public FC00160R As String
        Public FC00170R As String
        Public FC00180R As String
        Public FC00190R As Single
        Public FC00200R As String
        Public FC00210R As String
        Public FC00220R As Single
        Public FC00230R As Single
        Public FC00240R As String
        Public FC00250R As String
        Public FC00260R As Single
        Public FC00270R As Single
        Public FC00280R As String
        Public FC00290R As String
        Public FC00300R As String
        Public FC00310R As String
        Public FC00320R As String
    End Class

    '*********************************************
    Public Class FD00TYPE
        ''' <summary>
        ''' Unlike the other record classes, these member names have no R suffix. The class holds
        ''' one String followed by four Long values.
        ''' </summary>
        Public FD00010 As String
        Public FD00020 As Long
        Public FD00030 As Long
        Public FD00040 As Long
        Public FD00050 As Long

    End Class

    '*****************************************************************************************
    '【商品ファイル：取得用】
    '*****************************************************************************************
    Public Class FT10TYPE
        ''' <summary>
        ''' Same shape as FS10TYPE, sixteen String members then one Long, so values can be copied
        ''' member for member between the two classes.
        ''' </summary>
        Public FT10010R As String
        Public FT10020R As String
        Public FT10030R As String
        Public FT10040R As String
        Public FT10050R As String
        Public FT10060R As String
        Public FT10070R As String
        Public FT10080R As String
        Public FT10090R As String
        Public FT10100R As String
        Public FT10110R As String
        Public FT10120R As String
        Public FT10130R As String
        Public FT10140R As String
        Public FT10150R As String
        Public FT10160R As String
        Public FT10170R As Long
    End Class

    '【在庫ファイル：取得用】
    Public Class FS10TYPE
        Public FS10010R As String
        Public FS10020R As String
        Public FS10030R As String
        Public FS10040R As String
        Public FS10050R As String
        Public FS10060R As String
        Public FS10070R As String
        Public FS10080R As String
        Public FS10090R As String
        Public FS10100R As String
        Public FS10110R As String
        Public FS10120R As String
        Public FS10130R As String
        Public FS10140R As String
        Public FS10150R As String
        Public FS10160R As String
        Public FS10170R As Long
    End Class

    '【在庫合計】
    Public Class FS30TYPE
        ''' <summary>
        ''' FS30070R and FS30080R are Single; every other member is String.
        ''' </summary>
        Public FS30010R As String
        Public FS30020R As String
        Public FS30030R As String
        Public FS30040R As String
        Public FS30050R As String
        Public FS30060R As String
        Public FS30070R As Single
        Public FS30080R As Single
        Public FS30090R As String
        Public FS30100R As String
        Public FS30110R As String
        Public FS30120R As String
        Public FS30130R As String
    End Class

    '【出荷作業中】
    Public Class FS40TYPE
        Public FS40010R As String
        Public FS40020R As String 'HAKKOUBI
    End Class

    '【出荷作業中】
    Public Class FS41TYPE
        Public FS41010R As String
        Public FS41020R As String
        Public FS41030R As String 'HAKKOUBI
    End Class

    '【出荷作業中】
    Public Class FS411TYPE
        ''' <summary>
        ''' Repeats the three String members of FS41TYPE and adds two Long members, FS411040R and
        ''' FS411050R.
        ''' </summary>
        Public FS411010R As String
        Public FS411020R As String
        Public FS411030R As String 'HAKKOUBI
        Public FS411040R As Long
        Public FS411050R As Long
    End Class

    '【出荷作業中】
    Public Class FS42TYPE
        Public FS42010R As String
    End Class

    '【出荷ファイル】
    Public Class FT47TYPE
        ''' <summary>
        ''' FT47TYPE and FS47TYPE have the same member types in the same order: String, String,
        ''' String, Single, String.
        ''' </summary>
        Public FT47010R As String
        Public FT47020R As String
        Public FT47030R As String
        Public FT47040R As Single
        Public FT47050R As String
    End Class

    '【出荷作業中】
    Public Class FS47TYPE
        Public FS47010R As String
        Public FS47020R As String
        Public FS47030R As String
        Public FS47040R As Single
        Public FS47050R As String
    End Class

    '【出荷作業中】
    Public Class FS48TYPE
        Public FS48010R As String
        Public FS48020R As String
    End Class
    '【出荷作業中】
    Public Class FS49TYPE
        Public FS49010R As String
    End Class

    Public Class BANKTYPE
        ''' <summary>
        ''' A plain pair of String members; none of the code shown fills it.
        ''' </summary>
        Public BANKCODE_R As String
        Public BANKNAME_R As String
    End Class

    '【顧客マスター】
    Public Class FS50TYPE
        ''' <summary>
        ''' fetchImpMei fills every member from the column with the same name minus the trailing R.
        ''' Renaming either a member or a column therefore means changing both places.
        ''' </summary>
        Public FS50010R As String 'CODE
        Public FS50020R As String 'NAME
        Public FS50030R As String 'KANA
        Public FS50040R As String 'zipno
        Public FS50050R As Long   'shime
        Public FS50060R As Integer 'year
        Public FS50070R As String 'hen
        Public FS50080R As String 'fiol
        Public FS50090R As String 'zh
        Public FS50100R As String 'yaku
        Public FS50110R As String 'kikan
        Public FS50120R As String 'shz5
        Public FS50130R As String 'shz10
        Public FS50140R As String 'jyu1
        Public FS50150R As String 'jyu2
        Public FS50160R As String 'zekub
        Public FS50170R As String 'telno
        Public FS50180R As Single  'zouritu
        Public FS50190R As Single  'genritu
        Public FS50200R As Long  'genrei
        Public FS50210R As Single  'allritu
        Public FS50220R As Long  'genend
        Public FS50230R As String 'extracode1
        Public FS50240R As String 'extracode2
        Public FS50250R As String 'extracode3
        Public FS50260R As String 'extracode4
        Public FS50270R As String 'extracode5
    End Class
    '【売掛・買掛ヘッダー】
    Public Class FZ60TYPE
        ''' <summary>
        ''' FZ60050R, FZ60060R and FZ60090R are Single and FZ60070R is Long; the rest are String.
        ''' </summary>
        Public FZ60010R As String
        Public FZ60020R As String
        Public FZ60030R As String
        Public FZ60040R As String
        Public FZ60050R As Single
        Public FZ60060R As Single
        Public FZ60070R As Long
        Public FZ60080R As String
        Public FZ60090R As Single
    End Class

    '【売掛・買掛ヘッダー】
    Public Class FZ60GP
        Public FZ60010GP As String
    End Class


    '【受領者マスタ】
    Public Class FK00TYPE
        Public FK00010R As String
        Public FK00020R As String
    End Class

    '-------------------------------------------------------------------------------
    ' 売上伝票ヘッダー
    '-------------------------------------------------------------------------------
    Public Class hedType
        ''' <summary>
        ''' Every member is String except typeDenNo, which is Long. The member typrToriTel keeps its
        ''' spelling, so callers must use it as written.
        ''' </summary>
        Public typeDate As String
        Public typeDenNo As Long
        Public typeToriNo As String
        Public typeToriName As String
        Public typeToriJyu1 As String
        Public typeToriJyu2 As String
        Public typrToriTel As String
        Public typeToriMail As String
        Public typeToriShime As String
        Public typeToriKaisyu As String
        Public typeToriZei As String
        Public typeTanCode As String
        Public typeTanName As String
        Public typeKub As String '税区分
        Public type金額端数 As String
        Public type税端数 As String
    End Class

    Public Class denHeader
        ''' <summary>
        ''' Holds two Long members, den050 and den200, and four String members.
        ''' </summary>
        Public den020 As String 'FDAY
        Public den030 As String 'TORICODE
        Public den050 As Long 'TENO
        Public den070 As String 'KAISYA
        Public den200 As Long 'DENNO
        Public denName As String
    End Class

    Public Class NpView
        ''' <summary>
        ''' A code and a name are followed by six Long amounts in three Kin/Ara pairs.
        ''' </summary>
        Public viewCode As String
        Public viewName As String
        Public viewdKin As Long
        Public viewdAra As Long
        Public viewmKin As Long
        Public viewmAra As Long
        Public viewmkKin As Long
        Public viewmkAra As Long
    End Class

    Public Class syuWork
        Public syuCode As String
        Public syuDate As String
        Public syuKin As Long
    End Class


    Public Class uriData
        ''' <summary>
        ''' uriData and kaiData have the same member types in the same order, differing only in
        ''' prefix. uriDataCnt is Integer, while every amount is Long.
        ''' </summary>
        Public uriCode As String
        Public uriTanCode As String
        Public uriName As String
        Public uriZipNo As String
        Public uriAdr1 As String
        Public uriAdr2 As String
        Public uriZeikub As String
        Public urizZan As Long
        Public uriNyu As Long
        Public urisZan As Long
        Public uriUri As Long
        Public uriUriZei As Long
        Public uriZei As Long
        Public urikZan As Long
        Public uriYaku As String
        Public uriTeg As Long
        Public uriZh As String
        Public uriDataCnt As Integer
    End Class


    Public Class kaiData
        ''' <summary>
        ''' Mirrors uriData with the kai prefix, so the two classes should be kept in step when
        ''' members are added.
        ''' </summary>
        Public kaiCode As String
        Public kaiTanCode As String
        Public kaiName As String
        Public kaiZipNo As String
        Public kaiAdr1 As String
        Public kaiAdr2 As String
        Public kaiZeikub As String
        Public kaizZan As Long
        Public kaiNyu As Long
        Public kaisZan As Long
        Public kaiUri As Long
        Public kaiUriZei As Long
        Public kaiZei As Long
        Public kaikZan As Long
        Public kaiYaku As String
        Public kaiTeg As Long
        Public kaiZh As String
        Public kaiDataCnt As Integer
    End Class

    Public Class zeiArea
        ''' <summary>
        ''' zeiStart and zeiEnd are String, so any ordering of them depends on the text format the
        ''' caller uses. The six remaining members are Long.
        ''' </summary>
        Public zeiStart As String
        Public zeiEnd As String
        Public zei5Par As Long
        Public zei8Par As Long
        Public zei10ParNorm As Long
        Public zei10ParRight As Long
        Public zeiNextNorm As Long
        Public zeiNextRight As Long
    End Class

    Public Class zeiDataCnt
        ''' <summary>
        ''' Shares zeiStart and zeiEnd with zeiArea, alongside the Long members g and zeiKin.
        ''' </summary>
        Public zeiStart As String 'A
        Public zeiEnd As String 'A
        Public g As Long
        Public zeiKin As Long
    End Class

    Public Class tkData
        ''' <summary>
        ''' tkData, Syohin and xyLaf all follow the same Msu/Muri/Mara/Rsu/Ruri/Rara pattern, with
        ''' the Su members as Single and the others as Long.
        ''' </summary>
        Public tkCode As String
        Public tkTanCode As String
        Public tkName As String
        Public tkMsu As Single
        Public tkMuri As Long
        Public tkMara As Long
        Public tkRsu As Single
        Public tkRuri As Long
        Public tkRara As Long
        Public tkDataCnt As Long
    End Class

    Public Class Syohin
        ''' <summary>
        ''' Carries syBunCode as well as syCode; its counter syDataCnt is Long.
        ''' </summary>
        Public syCode As String 'SyohinCode
        Public syBunCode As String 'BuncCode
        Public syName As String 'SyohinName
        Public syMsu As Single 'Suryou
        Public syMuri As Long 'MikakuUriKin
        Public syMara As Long 'MikakuAraKin
        Public syRsu As Single 'KakuteiSuryou
        Public syRuri As Long 'KakuteiUriKin
        Public syRara As Long 'KakuteiAraKin
        Public syDataCnt As Long
    End Class

    Public Class bunKei
        ''' <summary>
        ''' Holds only the four Long totals keyed by bunCd, with no Single members.
        ''' </summary>
        Public bunCd As String 'BuncCode
        Public bunMuri As Long 'MikakuUriKin
        Public bunMara As Long 'MikakuAraKin
        Public bunRuri As Long 'KakuteiUriKin
        Public bunRara As Long 'KakuteiAraKin
    End Class


    Public Class xyLaf
        ''' <summary>
        ''' xyTanka is Long, while xyMsu and xyRsu are Single.
        ''' </summary>
        Public xyCode As String 'XY100010
        Public xySyCode As String 'XY100010
        Public xyBunCode As String 'XY100010
        Public xyTanka As Long 'XY100020
        Public xyMsu As Single 'XY100030
        Public xyRsu As Single 'XY100040
        Public xyMuri As Long
        Public xyRuri As Long
        Public xyMara As Long
        Public xyRara As Long
        Public xyDataCnt As Long
    End Class

    Public Class Bunrui
        Public buncode As String
        Public bunname As String
    End Class

    Public Class Tanto
        ''' <summary>
        ''' Besides the four commented amounts, tanMmuri, tanMmara, tanRruri and tanRrara are four
        ''' more Long members.
        ''' </summary>
        Public tancode As String
        Public tanname As String
        Public tanMuri As Long 'MikakuUriKin
        Public tanMara As Long 'MikakuAraKin
        Public tanMmuri As Long
        Public tanMmara As Long
        Public tanRuri As Long 'KakuteiUriKin
        Public tanRara As Long 'KakuteiAraKin
        Public tanRruri As Long
        Public tanRrara As Long
        Public tanDataCnt As Long
    End Class

    Public Class tanMei
        ''' <summary>
        ''' Holds two String keys and four Long amounts.
        ''' </summary>
        Public tanMtanCode As String
        Public tanMCode As String
        Public tanMMuri As Long 'MikakuUriKin
        Public tanMMara As Long 'MikakuAraKin
        Public tanMRuri As Long 'KakuteiUriKin
        Public tanMRara As Long 'KakuteiAraKin
    End Class

    Public Class Sokatu
        Public mkUri As Long
        Public mkAra As Long
        Public jsUri As Long
        Public jsAra As Long
    End Class

    Public Class Tokei
        ''' <summary>
        ''' tkMonth is text; tkUri and tkAra are Long.
        ''' </summary>
        Public tkMonth As String
        Public tkUri As Long
        Public tkAra As Long
    End Class

    Public Class Hikaku
        ''' <summary>
        ''' Year and month are kept as text, alongside start and end date strings.
        ''' </summary>
        Public strNen As String
        Public strMonth As String
        Public lngUri As Long
        Public lngAra As Long
        Public strStartDate As String
        Public strEndDate As String
    End Class

    Public Class tMoku
        Public tNen As String
        Public tMonth As String
        Public tMkuri As Long
        Public tMkAra As Long
    End Class

    Public Class bunSkData
        ''' <summary>
        ''' bunSu, bunAritu, bunKosei, bunRkousei and bunKoseiSub are Single, bunUkin and bunAkin
        ''' are Long, and bunRank is String.
        ''' </summary>
        Public bunNo As Integer
        Public buncode As String
        Public bunname As String
        Public bunSu As Single
        Public bunUkin As Long
        Public bunAkin As Long
        Public bunAritu As Single
        Public bunKosei As Single
        Public bunRkousei As Single
        Public bunRank As String
        Public bunKoseiSub As Single
    End Class
    '****************************************************************************
    '<在庫ファイル用>

    Public Class Zaiko
        ''' <summary>
        ''' Most numeric members are Single. Only zaiKuriKin and zaiKin are Long, and zaiDataCnt is
        ''' Integer.
        ''' </summary>
        Public zaiCode As String '102010
        Public zaiBunCode As String '102015
        Public zaiName As String '102020
        Public zaiTana As String '102120
        Public zaiTasu As Single '102025
        Public zaiKuri As Single '102030
        Public zaiKuriTanka As Single '102245
        Public zaiKuriKin As Long '102035
        Public zaiNyu As Single '102040
        Public zaiShi As Single '102125
        Public zaiSyu As Single '102045
        Public zaiUri As Single '102050
        Public zaiZan As Single '102055
        Public zaiTanka As Single '102065
        Public zaiKin As Long '102060
        Public zaiTgTanaSu As Single
        Public zaiTgTanka As Single
        Public zaiIdoTanka As Single
        Public zaiDataCnt As Integer

    End Class

    Public Class zipData
        ''' <summary>
        ''' All four members are String, so a code with leading zeros keeps them.
        ''' </summary>
        Public zipCode As String
        Public kenName As String
        Public shiname As String
        Public choName As String
    End Class

    Public Class zipTyp
        Public strName As String
    End Class

    Public Class trZanR
        ''' <summary>
        ''' Only trZan is numeric (Long); the other four members are String.
        ''' </summary>
        Public trKub As String
        Public trCode As String
        Public trShime As String
        Public trDate As String
        Public trZan As Long
    End Class

    Public Class shimeZanR
        ''' <summary>
        ''' Only shimeZan is Long; the other three members are String.
        ''' </summary>
        Public shimeCode As String
        Public shimeDay As String
        Public shimeDate As String
        Public shimeZan As Long
    End Class

    Public Class 取引先
        ''' <summary>
        ''' fetch取引先 fills the first four members from the columns with the same names. printFlag
        ''' has no column there, so that function leaves it Nothing.
        ''' </summary>
        Public 取引先名 As String
        Public 郵便番号 As String
        Public 住所１ As String
        Public 住所２ As String
        Public printFlag As String

    End Class

End Class
