' Builds a late-bound Excel workbook of stock movement ledgers, one worksheet per stock item in
' zaikoArrayList, over the period derived from inpDate. A single range-wide query over FS50
' decides whether anything is built. For each item, its FS50 rows are fetched into idoArrayList
' and its cost rows into miArrayList through 入出庫明細売上原価添付, and every row is written while a running
' balance moves by that row's quantity. Counterparty names are resolved through index lists built
' once from toriDataSet. The Finally block quits any Excel instance that was never made visible,
' so an early exit discards the partial workbook.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmZaikoMei
    Inherits System.Windows.Forms.Form

#Region "入出庫台帳(移動)"
    ''' <summary>
    ''' Returns True both when the date range cannot be set and when no FS50 row matches, because
    ''' errProc and the empty case fall through to the final Return True. False comes only from a
    ''' failed 入出庫明細売上原価添付. Exceptions are rethrown after cleanup.
    ''' </summary>
    Private Function zaikoMeiExcel_Ido(ByVal inpDate As String, ByRef zaikoArrayList As System.Collections.ArrayList) As Boolean

        ' Starts as a plain Object, not Nothing, so the Finally block's Marshal.IsComObject check
        ' skips COM cleanup when CreateObject was never reached.
        Dim excelApp As Object = New Object
        Dim strSQL As String = Nothing
        Dim idoArrayList As New System.Collections.ArrayList
        Dim forCount As Integer = 0
        Dim forCount2 As Long = 0
        ' The running stock balance is a Single, so fractional quantities carry through to column
        ' 11 and to the closing stock value.
        Dim forTategyou As Single = 0
        Dim forMaxTategyou As Long = 0
        Dim forKakusuu As Long = 0
        Dim u_day As COMMONMDL.fromToDate
        Dim forSheetCount As Integer = 0
        Dim forPreviousZaiCode As Long = 0
        Dim forPreviousMonth As String = Nothing
        Dim forTekiyouBairitu As Single = 0
        ' The value is 1 to name sheets by zaiName, 2 to name them by zaiCode, and 0 to leave
        ' Excel's default names. With 0, the later cleanup keeps the item sheets only because of
        ' their position.
        Dim forShouhinsortType As Integer = 0
        Dim toriArrayList1 As New System.Collections.ArrayList
        Dim toriArrayList2 As New System.Collections.ArrayList
        Dim miArrayList As New System.Collections.ArrayList
        Dim r_result As Boolean

        Try
            ' 日付
            '日付設定
            If fromToSet(inpDate, u_day) = False Then
                COMMONMDL.errProc("frmZaikoMei-zaikoMeiExcel", "印刷期間の取得に失敗しました。")
            Else

                If FETCHCLS.chkSyName = True Then
                    ' The name check wins when both flags are set.
                    forShouhinsortType = 1
                ElseIf FETCHCLS.chkSyCode = True Then
                    forShouhinsortType = 2
                End If

                strSQL = "select * from FS50 where FS50040 between "
                strSQL += "'" & u_day.startDay & "'"
                strSQL += " and '" & u_day.endDay & "'"
                ' Rows with FS50060 = 99 are excluded here and in both per-item queries below.
                strSQL += " and FS50060 <> " & 99
                ' 全在庫？
                If chkAll.Checked = False Then
                    ' Only the first 13 characters of each combo text, trimmed, bound the FS50120
                    ' range. Single quotes are doubled to keep the SQL literal intact.
                    strSQL += " and FS50120 between '" & VB.Trim(VB.Left(cmbStart.Text, 13)).Replace("'", "''") & "'"
                    strSQL += " and '" & VB.Trim(VB.Left(cmbEnd.Text, 13)).Replace("'", "''") & "'"
                End If

                ' Excel is started only when at least one row in the whole range exists, so an
                ' empty period opens no workbook.
                If FETCHCLS.existCheck(strSQL) = True Then
                    Cursor.Current = Cursors.WaitCursor

                    '相手先情報
                    r_result = toriDataSet(toriArrayList1, toriArrayList2)

                    ' These lists hold only the keys, in the same order as toriArrayList1 and
                    ' toriArrayList2. An IndexOf hit on a key list is therefore also the index
                    ' into the matching source list at 168–175.
                    Dim arToriCode As New System.Collections.ArrayList
                    Dim arMiName As New System.Collections.ArrayList
                    Dim toriCount As Long = 0

                    If toriArrayList1.Count <> 0 Then
                        For toriCount = 0 To toriArrayList1.Count - 1
                            arToriCode.Add(toriArrayList1.Item(toriCount).FS10010R)
                        Next
                    End If

                    If toriArrayList2.Count <> 0 Then
                        For toriCount = 0 To toriArrayList2.Count - 1
                            arMiName.Add(toriArrayList2.Item(toriCount).FT10010R)
                        Next
                    End If

                    '明細データ
                    'エクセル設定
                    excelApp = CreateObject("Excel.Application")
                    With excelApp
                        .Workbooks.Add()
                        ' Every item gets its own query, but a sheet is produced only when
                        ' daiPrint returns True and fetchMei succeeds. Skipped items still advance
                        ' the progress bar.
                        For forCount = 0 To zaikoArrayList.Count - 1

                            ' 期間・在庫
                            strSQL = Nothing
                            strSQL = "select * from FS50 where FS50040 between '"
                            strSQL += u_day.startDay & "'"
                            strSQL += " and '" & u_day.endDay & "'"
                            strSQL &= " and FS50120 = '" & Replace(CStr(zaikoArrayList.Item(forCount).zaiCode), "'", "''") & "'"
                            strSQL += " and FS50060 <> " & 99
                            ' The sort is by FS50040, then FS50010 descending, then FS50050 and
                            ' FS50060. This order defines both the ledger row order and the
                            ' sequence in which the running balance is applied.
                            strSQL += " order by FS50040,FS50010 DESC,FS50050,FS50060"

                            ' 印刷
                            ' データ取得
                            If daiPrint(zaikoArrayList, forCount) = True AndAlso FETCHCLS.fetchMei(strSQL, idoArrayList) = True Then
                                strSQL = Nothing
                                strSQL = "select * from FS50"
                                strSQL += " where FS50060 <> " & 99
                                strSQL = strSQL & " and FS50120 = '" & Replace(CStr(zaikoArrayList.Item(forCount).zaiCode), "'", "''") & "'"
                                strSQL += " and FS50040 between '"
                                strSQL += u_day.startDay & "'"
                                strSQL += " and '" & u_day.endDay & "'"
                                ' This query selects the same rows as the one above with a shorter
                                ' ordering. It feeds the cost lookup table in miArrayList, which
                                ' 入出庫明細売上原価取得 and 最終売上原価取得 read later.
                                strSQL += " order by FS50040,FS50010 DESC"

                                ' A Return here still runs Finally. Because Excel is not yet
                                ' visible, the whole workbook, including finished sheets, is
                                ' closed without saving.
                                If 入出庫明細売上原価添付(zaikoArrayList, strSQL, miArrayList, forCount) = False Then Return False

                                'Sheet
                                If forSheetCount = 0 Then
                                    If forShouhinsortType = 1 Then
                                        .Worksheets("Sheet1").Name = zaikoArrayList.Item(forCount).zaiName
                                    ElseIf forShouhinsortType = 2 Then
                                        .Worksheets("Sheet1").Name = zaikoArrayList.Item(forCount).zaiCode
                                    End If
                                Else
                                    ' Worksheets.Add activates the new sheet, which is why the
                                    ' name is set through ActiveSheet.
                                    .Worksheets.Add(after:=.Worksheets(forSheetCount))

                                    If forShouhinsortType = 1 Then
                                        .ActiveSheet.Name = zaikoArrayList.Item(forCount).zaiName
                                    ElseIf forShouhinsortType = 2 Then
                                        .ActiveSheet.Name = zaikoArrayList.Item(forCount).zaiCode
                                    End If

                                End If

                                '見出し:在庫金額ﾃﾞﾌｫﾙﾄｾｯﾄ
                                If sheetDefine_Ido(excelApp.WorkSheets(forSheetCount + 1)) = False Then
                                    errProc("frmZaikoMei-zaikoMeiExcel", "ｼｰﾄ定義に失敗しました。")
                                Else

                                    ' 転記表示
                                    forKakusuu = 4
                                    forPreviousMonth = Nothing
                                    forPreviousZaiCode = 0
                                    ' Seeds the balance with zaiTasu + zaiKuri. Each detail row
                                    ' then moves it: for example, a seed of 10 + 90 = 100 followed
                                    ' by a type "1" row with cmpMark 1 and quantity 30 leaves 70
                                    ' in column 11.
                                    forTategyou = zaikoArrayList.Item(forCount).zaiTasu + zaikoArrayList.Item(forCount).zaiKuri

                                    ' Inside this With, the leading dot refers to the sheet, so
                                    ' the workbook's sheets are reached through excelApp
                                    ' explicitly at 141.
                                    With .WorkSheets(forSheetCount + 1)
                                        For forCount2 = 0 To idoArrayList.Count - 1

                                            ' 見出し
                                            If forKakusuu = 4 Then
                                                ' hedFunc_Ido receives the opening balance. When
                                                ' idoArrayList is empty, it is never called.
                                                If hedFunc_Ido(excelApp.WorkSheets(forSheetCount + 1), zaikoArrayList, forCount, forTategyou) = False Then
                                                    errProc("frmZaikoMei-zaikoMeiExcel_Ido", "見出し作成に失敗しました。")
                                                End If
                                            End If

                                            ' 連番を１行目に転記
                                            forKakusuu += 1

                                            ' Columns 1 and 2 are written only when FS50020R or
                                            ' FS50050R differs from the previous row. Consecutive
                                            ' rows sharing both values show them once.
                                            If forPreviousMonth <> idoArrayList(forCount2).FS50020R _
                                                Or forPreviousZaiCode <> idoArrayList(forCount2).FS50050R Then

                                                .Cells(forKakusuu, 1).Value = idoArrayList(forCount2).FS50030R
                                                .Cells(forKakusuu, 2).Value = idoArrayList(forCount2).FS50050R
                                                forPreviousZaiCode = idoArrayList(forCount2).FS50050R
                                                forPreviousMonth = idoArrayList(forCount2).FS50020R

                                            End If

                                            .Cells(forKakusuu, 3).Value = kName(idoArrayList.Item(forCount2).FS50010R, _
                                                                                idoArrayList.Item(forCount2).FS50020R)
                                            ' 相手先
                                            If idoArrayList.Item(forCount2).FS50070R <> " " Then
                                                Dim he1 As Long = 0
                                                Dim he2 As Long = 0
                                                Dim forMiName As String = Nothing
                                                ' FS50010R "1" rows look the key up among the
                                                ' FT10010R keys. All other types use the FS10010R
                                                ' keys. A key that is not found writes Nothing to
                                                ' column 4.
                                                If idoArrayList.Item(forCount2).FS50010R = "1" _
                                                        Then
                                                    he1 = arMiName.IndexOf(idoArrayList.Item(forCount2).FS50070R)
                                                    If he1 <> -1 Then
                                                        forMiName = toriArrayList2(he1).FT10060R
                                                    End If
                                                Else
                                                    he2 = arToriCode.IndexOf(idoArrayList.Item(forCount2).FS50070R)
                                                    If he2 <> -1 Then
                                                        forMiName = toriArrayList1(he2).FS10060R
                                                    End If
                                                End If
                                                .Cells(forKakusuu, 4).Value = forMiName
                                            End If
                                            ' 入庫
                                            ' 出庫
                                            ' 在庫
                                            Select Case idoArrayList.Item(forCount2).FS50010R
                                                ' Type "1" fills columns 8–10. The signed quantity
                                                ' cmpMark × FS50180R is shown and then subtracted
                                                ' from the balance, so a cmpMark of -1 raises it.
                                                Case "1"
                                                    .Cells(forKakusuu, 8).Value = _
                                                    Format((cmpMark(idoArrayList.Item(forCount2).FS50010R, _
                                                        idoArrayList.Item(forCount2).FS50020R) * idoArrayList.Item(forCount2).FS50180R), _
                                                                 editSu(0))

                                                    If cmpMark(idoArrayList.Item(forCount2).FS50010R, _
                                                        idoArrayList.Item(forCount2).FS50020R) = -1 Then
                                                        ' A range between two corner cells spans columns 6
                                                        ' through 8. ColorIndex 3 is red in Excel's default
                                                        ' palette and 1 is black, so negatively marked rows
                                                        ' show in red.
                                                        .Range( _
                                                            .Cells(forKakusuu, 8), _
                                                            .Cells(forKakusuu, 6)).Font.ColorIndex = 3
                                                        .Range( _
                                                            .Cells(forKakusuu, 10), _
                                                            .Cells(forKakusuu, 10)).Font.ColorIndex = 3
                                                    Else
                                                        .Range( _
                                                            .Cells(forKakusuu, 8), _
                                                            .Cells(forKakusuu, 6)).Font.ColorIndex = 1
                                                        .Range( _
                                                            .Cells(forKakusuu, 10), _
                                                            .Cells(forKakusuu, 10)).Font.ColorIndex = 1
                                                    End If

                                                    ' The rate is looked up in miArrayList by the row's
                                                    ' FS50010R, FS50020R, FS50050R and FS50060R.
                                                    forTekiyouBairitu = 入出庫明細売上原価取得(miArrayList, idoArrayList.Item(forCount2).FS50010R, _
                                                                 idoArrayList.Item(forCount2).FS50020R, _
                                                                 idoArrayList.Item(forCount2).FS50050R, _
                                                                 idoArrayList.Item(forCount2).FS50060R)

                                                    .Cells(forKakusuu, 9).Value = _
                                                             Format(forTekiyouBairitu, "#####0.00")
                                                    ' The amount uses the unsigned FS50180R, so it does
                                                    ' not follow the cmpMark sign shown in column 8.
                                                    .Cells(forKakusuu, 10).Value = _
                                                             Format(cmpDec(idoArrayList.Item(forCount2).FS50180R, forTekiyouBairitu), "###,##0")


                                                    forTategyou = forTategyou - _
                                                        (cmpMark(idoArrayList.Item(forCount2).FS50010R, _
                                                        idoArrayList.Item(forCount2).FS50020R) * _
                                                        idoArrayList.Item(forCount2).FS50180R)
                                                ' Type "3" fills columns 5–7 and adds the signed
                                                ' quantity to the balance. The price and amount come
                                                ' straight from FS50190R and FS50200R instead of the
                                                ' cost lookup.
                                                Case "3"

                                                    .Cells(forKakusuu, 5).Value = _
                                                    Format(cmpMark(idoArrayList.Item(forCount2).FS50010R, _
                                                    idoArrayList.Item(forCount2).FS50020R) * _
                                                    idoArrayList.Item(forCount2).FS50180R, _
                                                    editSu(0))
                                                    If cmpMark(idoArrayList.Item(forCount2).FS50010R, _
                                                        idoArrayList.Item(forCount2).FS50020R) = -1 Then
                                                        .Range( _
                                                                .Cells(forKakusuu, 5), _
                                                                .Cells(forKakusuu, 5)).Font.ColorIndex = 3
                                                        .Range( _
                                                                .Cells(forKakusuu, 7), _
                                                                .Cells(forKakusuu, 7)).Font.ColorIndex = 3
                                                    Else
                                                        .Range( _
                                                                .Cells(forKakusuu, 5), _
                                                                .Cells(forKakusuu, 5)).Font.ColorIndex = 1
                                                        .Range( _
                                                                .Cells(forKakusuu, 7), _
                                                                .Cells(forKakusuu, 7)).Font.ColorIndex = 1
                                                    End If

                                                    forTategyou = forTategyou + _
                                                        (cmpMark(idoArrayList.Item(forCount2).FS50010R, _
                                                            idoArrayList.Item(forCount2).FS50020R) * _
                                                            idoArrayList.Item(forCount2).FS50180R)

                                                    .Cells(forKakusuu, 6).Value = _
                                                             Format(idoArrayList.Item(forCount2).FS50190R, "#####0.00")
                                                    .Cells(forKakusuu, 7).Value = _
                                                             Format(idoArrayList.Item(forCount2).FS50200R, "###,##0")

                                                ' For type "5", the direction comes from FS50020R
                                                ' instead of cmpMark. "1" adds the raw quantity in
                                                ' column 5, "2" subtracts it in column 8 with a
                                                ' looked-up cost, and any other value leaves columns
                                                ' 5–10 and the balance untouched. No font colour is
                                                ' set.
                                                Case "5" '調整

                                                    Select Case idoArrayList.Item(forCount2).FS50020R
                                                        Case "1"

                                                            .Cells(forKakusuu, 5).Value = _
                                                                 Format(idoArrayList.Item(forCount2).FS50180R, editSu(0))

                                                            forTategyou = forTategyou + _
                                                                             idoArrayList.Item(forCount2).FS50180R

                                                        Case "2"

                                                            .Cells(forKakusuu, 8).Value = _
                                                                     Format(idoArrayList.Item(forCount2).FS50180R, editSu(0))

                                                            ' 出庫調整時の原価取得
                                                            forTekiyouBairitu = 入出庫明細売上原価取得(miArrayList, idoArrayList.Item(forCount2).FS50010R, _
                                                                    idoArrayList.Item(forCount2).FS50020R, _
                                                                    idoArrayList.Item(forCount2).FS50050R, _
                                                                    idoArrayList.Item(forCount2).FS50060R)

                                                            .Cells(forKakusuu, 9).Value = _
                                                                     Format(forTekiyouBairitu, "#####0.00")
                                                            .Cells(forKakusuu, 10).Value = _
                                                                    Format(cmpDec(idoArrayList.Item(forCount2).FS50180R, forTekiyouBairitu), "###,##0")

                                                            forTategyou = forTategyou - _
                                                                    idoArrayList.Item(forCount2).FS50180R
                                                    End Select

                                            End Select

                                            ' The balance and FS50230R are written on every row,
                                            ' including rows whose type matched no Case.
                                            .Cells(forKakusuu, 11).Value = _
                                                                 Format(forTategyou, editSu(0))

                                            .Cells(forKakusuu, 12).Value = _
                                                                 idoArrayList.Item(forCount2).FS50230R

                                        Next

                                        ' The closing row sits one row below the last detail row.
                                        ' Borders 8 and 9 are its top and bottom edges, and
                                        ' LineStyle 1 is a continuous line.
                                        forKakusuu += 1
                                        '明細期末の罫線
                                        With .Range(.Cells(forKakusuu, 1), _
                                            .Cells(forKakusuu, 12))
                                            .Borders(8).LineStyle = 1
                                            .Borders(9).LineStyle = 1
                                        End With

                                        ' 次月繰越の転記
                                        forTekiyouBairitu = 最終売上原価取得(miArrayList)

                                        .Cells(forKakusuu, 4).Value = _
                                            "【次月繰越】(評価単価:" & Format(forTekiyouBairitu, "#####0.00") & ")"

                                        .Cells(forKakusuu, 11).Value = _
                                            Format(forTategyou, editSu(0))

                                        ' The closing stock value combines the final balance with
                                        ' the carry-forward rate and is stored in a Long.
                                        forMaxTategyou = COMMONMDL.cmpDec(CSng(forTategyou), forTekiyouBairitu)

                                        .Cells(forKakusuu, 12).Value = _
                                               "(在庫金額;" & Format(forMaxTategyou, "###,##0") & ")"

                                        ' ページ設定
                                        If printSetup(excelApp.WorkSheets(forSheetCount + 1), "$1:$3", 0, 0) = False Then
                                            errProc("zaikoMeiExcel_Ido", "ﾍﾟｰｼﾞ設定に失敗しました。")
                                        End If

                                        ' フォントサイズ
                                        .UsedRange.Font.Size = 10

                                        ' Counting here keeps forSheetCount equal to the number of
                                        ' finished item sheets. Both the next Add position and the
                                        ' cleanup below rely on that.
                                        forSheetCount += 1
                                    End With
                                End If
                            End If

                            ' Progress is reported per item, whether or not a sheet was produced.
                            barDisp("入出庫台帳", forCount, zaikoArrayList.Count, Nothing)
                        Next
                    End With

                    'Sheet1が空なら削除
                    Dim item As Object
                    Dim sheetNo As Integer = 0
                    ' The item sheets are the first forSheetCount sheets. Only default sheets after
                    ' them are removed, and the first sheet is always kept.
                    For Each item In excelApp.Worksheets
                        sheetNo += 1
                        If sheetNo > 1 AndAlso sheetNo > forSheetCount AndAlso VB.Left(item.Name, 5) = "Sheet" Then
                            item.Delete()
                        End If
                    Next

                    ' Called with a zero count and the title as the last argument, unlike the
                    ' per-item calls.
                    barDisp(Nothing, 0, 0, "入出庫台帳")

                    'Sheet1が存在すればSheet1を選択してExcel画面を表示
                    Cursor.Current = Cursors.Default

                    ' Sheet 1 is selected before Excel is shown, so the user lands on the first
                    ' ledger.
                    excelApp.Worksheets(1).Select()
                    excelApp.Visible = True
                End If
            End If

            Return True
        Catch ex As Exception
            ' The exception propagates unchanged after Finally has quit the hidden Excel.
            Throw
        Finally
            ' Only the top-level application reference is released here. Excel stays open and
            ' visible for the user once shown; an Excel that was never shown is quit.
            If excelApp IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(excelApp) Then
                If excelApp.Visible = False Then
                    excelApp.DisplayAlerts = False
                    excelApp.Quit()
                End If
                System.Runtime.InteropServices.Marshal.ReleaseComObject(excelApp)
            End If
            excelApp = Nothing
            ' The Workbooks, Worksheets and Range objects obtained through late binding are not
            ' released one by one. The forced collection lets their runtime wrappers be finalized.
            GC.Collect()
        End Try
    End Function

#End Region

End Class
