' Prints or previews an inventory in/out ledger through an FBR report object on frmkanriPrint,
' with one section for each item in zaikoArrayList. printCheck decides whether there is anything
' to print. It reloads the display data through GetDispData and looks for an item with nonzero
' inbound or outbound totals. printMei then queries the FS50 transaction rows for the selected
' period for each item. It writes them 40 lines per page with a running stock balance and closes
' each item with a carry-forward line showing the closing quantity, unit price and value. Both
' methods rethrow any exception to the caller unchanged.
Option Strict Off
Option Explicit On

Imports FBR
Partial Public Class frmZaikoMei
    Inherits System.Windows.Forms.Form

#Region "SUBROUTINE"
    ''' <summary>
    ''' Returns True only when GetDispData(True) yields no string and at least one item has a
    ''' nonzero zaiNyu or zaiSyu. Otherwise, including for an empty list, the implicit False return
    ''' is used.
    ''' </summary>
    Private Function printCheck() As Boolean
        Dim i As Integer
        Dim strSql As String = Nothing

        Try
            '在庫成否チェック
            strSql = GetDispData(True)
            ' In VB, comparing a string with = Nothing also matches an empty string, so an empty
            ' result counts the same as no result.
            If strSql = Nothing Then
                For i = 0 To zaikoArrayList.Count - 1
                    '在庫の印字と有無の不一致チェック
                    If zaikoArrayList(i).zaiNyu <> 0 Or zaikoArrayList(i).zaiSyu <> 0 Then
                        printCheck = True
                        Exit For
                    End If
                Next
            End If

        Catch excp As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns False as soon as any FBR call reports a nonzero status or a header fails to build.
    ''' The page counter l feeds the page headers and also decides at the end whether anything is
    ''' output.
    ''' </summary>
    Private Function printMei(Optional ByVal blnPreView As Boolean = False) As Boolean
        Dim k As Integer
        Dim l As Integer
        Dim cnt As Integer
        Dim cnt2 As Long
        Dim tmpStr As String
        Dim tmpKbn As String
        Dim Zaiko As Single
        Dim Honsu As Single
        Dim strSql As String = Nothing
        Dim fromToDate As COMMONMDL.fromToDate
        Dim syukkoTT As Boolean
        Dim blnTori As Boolean
        Dim k2 As Long

        'データ用Arraylist
        Dim nyusyukoList As ArrayList
        Dim nyusyukoCodeKaGetu As ArrayList
        Dim nyusyukoKaGetu As New ArrayList()
        Dim nyushuList As New ArrayList()
        Dim nyushuKaGetu As New ArrayList()

        Dim tmpCnt As Long
        Dim pagCnt As Long
        Dim i3 As Long
        Dim tmpTanka As Single
        Dim s2 As String
        Dim tmpKin As Long


        Zaiko = 0
        tmpCnt = 0
        pagCnt = 0
        cnt2 = 0
        ' The month label taken from the month combo box is passed to every page header.
        tmpStr = COMMONMDL.keiM(cmbMonth.Text)


        Try
            '期首、期末日設定（ワーク用）
            If COMMONMDL.fromToSet(selDate(), fromToDate) = False Then
                COMMONMDL.errProc("frmZaikoMei-printMei", "印刷期間取得の取得に失敗しました。")
            Else

                ' toriDataSet fills two partner lists. Their codes are copied below into parallel
                ' lists, so IndexOf on a code gives the index of the matching name entry in the
                ' source list.
                blnTori = toriDataSet(nyushuList, nyushuKaGetu)

                nyusyukoList = New ArrayList
                nyusyukoCodeKaGetu = New ArrayList

                i3 = 0
                If nyushuList.Count <> 0 Then
                    For i3 = 0 To nyushuList.Count - 1

                        nyusyukoList.Add(nyushuList(i3).FS10010R)

                    Next
                End If

                ' This second code list is searched only for rows whose FS50010R is "1".
                If nyushuKaGetu.Count <> 0 Then
                    For i3 = 0 To nyushuKaGetu.Count - 1

                        nyusyukoCodeKaGetu.Add(nyushuKaGetu(i3).FT10010R)

                    Next
                End If

                '印刷開始

                frmkanriPrint.Text = "入出庫台帳【最終原価】"
                With frmkanriPrint.管理表AxFBRX.FbReports
                    .FileName = FETCHCLS.GetAppPath() & "\FBD\ZAIKOMEI.fbd" 'FBDファイルパス指定

                    .Title = "入出庫台帳プリンタ出力"
                    .PaperName = "A4"

                    '印刷スタート
                    k = .BeginDoc

                    ' BeginDoc must succeed before any page is built; a nonzero status aborts the
                    ' whole print.
                    If k <> 0 Then Return False

                    '在庫ＭＡＳＴＥＲのレート
                    For cnt2 = 0 To zaikoArrayList.Count - 1

                        '売上明細台帳項目のセット
                        If daiPrint(zaikoArrayList, cnt2) = False Then
                            ' A skipped item still reaches the progress update at tugi.
                            GoTo tugi
                        End If

                        strSql = Nothing
                        strSql = "select * from FS50 where FS50040 between '"
                        strSql = strSql & fromToDate.startDay & "'"
                        strSql = strSql & " and '" & fromToDate.endDay & "'"
                        ' Single quotes in the item code are doubled so the value stays inside the
                        ' SQL literal. Rows with FS50060 equal to 99 are excluded.
                        strSql = strSql & " and FS50120 = '" & Replace(CStr(zaikoArrayList(cnt2).zaiCode), "'", "''") & "'"
                        strSql = strSql & " and FS50060 <> " & 99

                        strSql = strSql & " order by FS50040,FS50010 DESC,FS50050,FS50060"

                        ' When the fetch fails, the item gets no page at all.
                        If FETCHCLS.fetchMei(strSql, nyusyukoKaGetu) = False Then GoTo zaikoNon
                        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                        ' The running balance starts from zaiTasu plus zaiKuri, so 80 plus 20
                        ' gives an opening balance of 100.
                        Zaiko = CSng(zaikoArrayList(cnt2).zaiTasu + zaikoArrayList(cnt2).zaiKuri)

                        pagCnt = 0


                        '行ヘッダーセット
                        k = .NewPage()
                        If k <> 0 Then Return False

                        ' Page numbers restart at 1 for every item.
                        l = 1
                        If zaiHeader(zaikoArrayList, cnt2, tmpStr, l, Zaiko) = False Then
                            Return False
                        End If

                        cnt = 0

                        ' Each page holds 40 detail lines, cnt 0 to 39 written at line cnt + 1.
                        ' The 41st row triggers DrawForm, a new page and a repeated header.
                        For tmpCnt = 0 To nyusyukoKaGetu.Count - 1
                            '行寄りきたらば、次のページへ
                            If cnt > 39 Then
                                '印刷ページ終了
                                k = .DrawForm()
                                If k <> 0 Then Return False

                                '改ページ設定
                                k = .NewPage()
                                If k <> 0 Then Return False
                                l = l + 1
                                cnt = 0
                                pagCnt = 0
                                '行ヘッダーセット
                                If zaiHeader(zaikoArrayList, cnt2, tmpStr, l, Zaiko) = False Then
                                    Return False
                                End If
                            End If

                            ' Date and voucher number print only when the type or voucher number
                            ' changes, so a voucher with several lines shows them once. pagCnt is
                            ' zeroed on each new page, so the first row there repeats them unless
                            ' the voucher number is 0.
                            If tmpKbn <> nyusyukoKaGetu(tmpCnt).FS50020R Or _
                               pagCnt <> nyusyukoKaGetu(tmpCnt).FS50050R Then
                                k = .setFieldLines(cnt + 1, "伝票日付", nyusyukoKaGetu(tmpCnt).FS50030R)
                                k = .setFieldLines(cnt + 1, "伝票番号", nyusyukoKaGetu(tmpCnt).FS50050R)
                                pagCnt = nyusyukoKaGetu(tmpCnt).FS50050R
                                tmpKbn = nyusyukoKaGetu(tmpCnt).FS50020R


                            End If

                            k = .setFieldLines(cnt + 1, "取引", COMMONMDL.kName(nyusyukoKaGetu(tmpCnt).FS50010R, nyusyukoKaGetu(tmpCnt).FS50020R))


                            ' Honsu is the quantity signed by cmpMark for the row's kind. Rows
                            ' with FS50010R "1" are treated as outbound and take their partner
                            ' name from nyushuKaGetu; all others take it from nyushuList. When no
                            ' code matches, the partner name is left blank.
                            Honsu = nyusyukoKaGetu(tmpCnt).FS50180R * COMMONMDL.cmpMark(nyusyukoKaGetu(tmpCnt).FS50010R, nyusyukoKaGetu(tmpCnt).FS50020R)
                            If nyusyukoKaGetu(tmpCnt).FS50010R = "1" Then
                                k2 = nyusyukoCodeKaGetu.IndexOf(nyusyukoKaGetu(tmpCnt).FS50070R)

                                If k2 <> -1 Then
                                    k = .setFieldLines(cnt + 1, "取引先名", nyushuKaGetu(k2).FT10060R)
                                End If

                                k = .setFieldLines(cnt + 1, "出庫数量", Format(Honsu, COMMONMDL.editSu(0)))
                            Else
                                k2 = nyusyukoList.IndexOf(nyusyukoKaGetu(tmpCnt).FS50070R)

                                If k2 <> -1 Then
                                    k = .setFieldLines(cnt + 1, "取引先名", nyushuList(k2).FS10060R)

                                End If

                                k = .setFieldLines(cnt + 1, "入庫数量", Format(Honsu, COMMONMDL.editSu(0)))
                            End If

                            ' Outbound rows subtract the signed quantity and all others add it.
                            ' With a balance of 100, FS50180R of 5 and a cmpMark of 1, an outbound
                            ' row gives 95 and an inbound row gives 105.
                            If nyusyukoKaGetu(tmpCnt).FS50010R = "1" Then
                                Zaiko = Zaiko - (COMMONMDL.cmpMark(nyusyukoKaGetu(tmpCnt).FS50010R, nyusyukoKaGetu(tmpCnt).FS50020R) * nyusyukoKaGetu(tmpCnt).FS50180R)
                            Else
                                Zaiko = Zaiko + (COMMONMDL.cmpMark(nyusyukoKaGetu(tmpCnt).FS50010R, nyusyukoKaGetu(tmpCnt).FS50020R) * nyusyukoKaGetu(tmpCnt).FS50180R)
                            End If

                            k = .setFieldLines(cnt + 1, "差引数量", Format(Zaiko, COMMONMDL.editSu(0)))


                            k = .setFieldLines(cnt + 1, "備考", nyusyukoKaGetu(tmpCnt).FS50230R)
                            cnt = cnt + 1

                        Next


                        'マスター買掛集計
                        syukkoTT = FETCHCLS.FZ60TG(selDate(), zaikoArrayList)

                        ' This is the valuation unit price for the item; multiplied by the closing
                        ' balance, it gives the value shown in the remarks column.
                        tmpTanka = COMMONMDL.zaikoTanka(cnt2, zaikoArrayList)


                        'ｚaiKuriがｓｉｎｇｌｅのため誤差が発生するため[dec型]へのキャストを行ないます
                        tmpKin = COMMONMDL.cmpDec(Zaiko, tmpTanka)

                        ' The format right-aligns the price in 10 characters with two decimals, so
                        ' 123.4 becomes "    123.40".
                        s2 = "【次月繰越】(評価単価:" & String.Format("{0,10:######0.00}", tmpTanka) & ")"
                        '行寄りきたらば、次のページへ
                        If cnt > 38 Then
                            '印刷ページ終了
                            k = .DrawForm()
                            If k <> 0 Then Return False

                            '改ページ設定
                            k = .NewPage()
                            If k <> 0 Then Return False
                            l = l + 1
                            cnt = 0
                            '行ヘッダーセット
                            If zaiHeader(zaikoArrayList, cnt2, tmpStr, l, Zaiko) = False Then
                                Return False
                            End If
                        End If
                        cnt = cnt + 1

                        '【次月繰越】設定
                        k = .setFieldLines(cnt + 1, "取引先名", s2)
                        k = .setFieldLines(cnt + 1, "差引数量", Format(Zaiko, COMMONMDL.editSu(0)))
                        k = .setFieldLines(cnt + 1, "備考", "(在庫金額" & Format(tmpKin, "#,##0") & ")")

                        '印刷ページ終了
                        k = .DrawForm()
                        If k <> 0 Then Return False
' Both labels sit here so that failed item setup and failed fetches skip straight to the progress
' update.
zaikoNon:
tugi:

                        COMMONMDL.barDisp("入出庫台帳", cnt2, zaikoArrayList.Count, Nothing)

                    Next
                    '最後処理
                    '印刷終了
                    k = .EndDoc
                    If k <> 0 Then Return False

                    COMMONMDL.barDisp(Nothing, 0, 0, "入出庫台帳")

                    ' l stays 0 when no item ever reached NewPage, so nothing is previewed or
                    ' printed.
                    If l > 0 Then
                        If blnPreView = True Then
                            '印刷ページプレビュー
                            .Preview()

                            ' The preview form is hosted as a child control of MellaVex at (30,
                            ' 30) rather than opened as a separate window.
                            With frmkanriPrint
                                .TopLevel = False
                                .Location = New Point(30, 30)
                                MellaVex.Controls.Add(frmkanriPrint)
                                .Show()
                                .BringToFront()
                            End With
                        Else
                            '印刷ページプリント
                            .Print()
                        End If

                    End If

                End With

                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If

            printMei = True

        Catch excp As Exception
            Throw
        End Try
    End Function
#End Region

End Class
