' Builds an inventory ledger workbook in Excel. For each entry in the passed list it queries the
' movement rows for the period derived from the input date and writes one sheet of receipts,
' issues and a running balance, ending with a carry-forward line that shows a valuation price and
' an amount. The period comes from fromToSet, and existCheck confirms that matching rows exist
' before Excel starts. The two code lists from toriDataSet are loaded once, so each row's name
' comes from an IndexOf lookup rather than a query. printCount counts the finished sheets and
' links the sheet index, the Worksheets.Add position and the final removal of leftover default
' sheets, while Finally releases the Excel COM reference whether the run completes or throws.
Partial Public Class frmZaikoMei
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True on success and also on the early exits through procEnd. Exceptions raised after
    ''' Excel starts are rethrown, not turned into False.
    ''' </summary>
    Private Function zaikoMeiExcel(ByVal inpDate As String, ByRef zaikoArrayList As ArrayList) As Boolean

        Dim exlApl As Object
        Dim exlSheet As Object

        Dim sqlAns As ArrayList
        Dim sqlAns1 As Boolean

        Dim maxRow As Integer
        Dim loopCount As Long
        Dim loopCount2 As Integer
        Dim sheetRow As Long
        Dim printCount As Integer

        Dim shiteDay As String
        Dim zaikoTotalTasu As Single
        Dim printType As Integer

        Dim fromTo As fromToDate

        Dim hasu As Long

        Dim toriArray As ArrayList
        Dim syuArray As ArrayList
        Dim itemMei As String

        Dim toriCount As Long
        Dim syuCount As Long

        Dim selectSql As String

        Dim zaikoTanka As Single

        Dim kingaku As Long

        Dim thisPrintChar As Object

        ' This placeholder is replaced by CreateObject later. If an early exit happens first,
        ' Finally sees a plain Object, IsComObject rejects it, and nothing is released.
        exlApl = New Object

        sqlAns = New ArrayList

        loopCount2 = 0
        loopCount = 0

        zaikoTotalTasu = 0
        kingaku = 0
        maxRow = 0

        sheetRow = 0

        fromTo = Nothing
        printCount = 0
        hasu = 0
        shiteDay = Nothing
        zaikoTanka = 0
        printType = 0

        toriArray = New ArrayList
        syuArray = New ArrayList
        itemMei = Nothing

Try

        ' On failure the error is reported and control jumps to procEnd, still returning True,
        ' without starting Excel.
        If fromToSet(inpDate, fromTo) = False Then
            errProc("frmZaikoMei-zaikoMeiExcel", "印刷期間の取得に失敗しました。")
            GoTo procEnd
        End If

        ' printType picks the sheet-name source: 1 uses zaiName and 2 uses zaiCode. If neither
        ' check is true it stays 0 and sheets keep Excel's default names.
        If chkSyName() = True Then
            printType = 1
        ElseIf chkSyCode() = True Then
            printType = 2
        End If

        'SQL文作成 
        selectSql = "select * from FS50 where FS50040 between "
        selectSql = selectSql & "'" & fromTo.startDay & "'"
        selectSql = selectSql & " and '" & fromTo.endDay & "'"
        selectSql = selectSql & " and FS50060 <> " & 99

        If chkAll.Checked = False Then
            ' The code range applies only when chkAll is unchecked. Only the first 13 characters
            ' of each combo entry are used, and quotes are doubled so the text fits inside the SQL
            ' literal.
            selectSql = selectSql & " and FS50120 between '" & Replace(Trim$(Strings.Left(cmbStart.Text, 13)), "'", "''") & "'"
            selectSql = selectSql & " and '" & Replace(Trim$(Strings.Left(cmbEnd.Text, 13)), "'", "''") & "'"
        End If

        If existCheck(selectSql) = False Then
            errProc("frmZaikoMei-zaikoMeiExcel", "該当するデータが登録されていません。")
            GoTo procEnd
        End If

        ' The return value is not checked. If either list comes back empty, IndexOf returns -1 for
        ' every row and column 4 gets an empty value.
        sqlAns1 = toriDataSet(toriArray, syuArray)

        Dim toriCode As ArrayList
        Dim syuCode As ArrayList
        Dim j As Long

        ' These lists hold only the code fields, in the same order as the source lists, so an
        ' index found by IndexOf also selects the matching entry for its name.
        toriCode = New ArrayList
        syuCode = New ArrayList

        j = 0

        If toriArray.Count <> 0 Then

            For j = 0 To toriArray.Count - 1

                toriCode.Add(toriArray.Item(j).FS10010R)

            Next

        End If

        If syuArray.Count <> 0 Then

            For j = 0 To syuArray.Count - 1

                syuCode.Add(syuArray.Item(j).FT10010R)

            Next

        End If

        ' Excelの起動 (EXCELで使うオブジェクトを定義)
        exlApl = CreateObject("Excel.Application")
        ' The new workbook starts with Excel's default sheets. The first item that gets a sheet
        ' renames Sheet1, and each later item adds a sheet after the previous one.
        exlApl.Workbooks.Add()

        For loopCount2 = 0 To zaikoArrayList.Count - 1

            'SQL文作成分類別
            selectSql = Nothing
            selectSql = "select * from FS50 where FS50040 between '"
            selectSql = selectSql & fromTo.startDay & "'"
            selectSql = selectSql & " and '" & fromTo.endDay & "'"
            ' Each item's query uses the same period and exclusion as the check above. Its order
            ' by FS50040, then FS50010 descending, then FS50050 and FS50060 is the order rows
            ' appear on the sheet.
            selectSql = selectSql & (" and FS50120 = '" & zaikoArrayList.Item(loopCount2).zaiCode & "'")
            selectSql = selectSql & " and FS50060 <> " & 99
            selectSql = selectSql & " order by FS50040,FS50010 DESC,FS50050,FS50060"

            '在庫テーブルから展開
            If daiPrint(zaikoArrayList, loopCount2) = False Then
                ' When daiPrint returns False the item gets no sheet, but the progress bar still
                ' advances.
                GoTo nextZaiko
            End If

            ' If fetchMei returns False the item gets no sheet and printCount does not advance.
            If fetchMei(selectSql, sqlAns) = True Then

                Cursor.Current = Cursors.WaitCursor

                '第1～Sheet以降の設定 
                If printCount = 0 Then
                    ' printCount 0 means no item sheet exists yet, so the default first sheet is
                    ' reused instead of adding one.
                    If printType = 1 Then
                        exlApl.Worksheets("Sheet1").Name = zaikoArrayList.Item(loopCount2).zaiName
                    ElseIf printType = 2 Then
                        exlApl.Worksheets("Sheet1").Name = zaikoArrayList.Item(loopCount2).zaiCode
                    End If
                Else
                    'Sheet設定
                    exlApl.Worksheets.Add(after:=exlApl.Worksheets(printCount))
                    'Sheet名称設定()
                    If printType = 1 Then
                        ' Worksheets.Add with after set to Worksheets(printCount) puts the new
                        ' sheet right after the last item sheet and makes it active, so
                        ' ActiveSheet here is the new sheet at index printCount + 1.
                        exlApl.ActiveSheet.Name = zaikoArrayList.Item(loopCount2).zaiName
                    ElseIf printType = 2 Then
                        exlApl.ActiveSheet.Name = zaikoArrayList.Item(loopCount2).zaiCode
                    End If
                End If

                ' Item sheets occupy the first positions, so index printCount + 1 is the current
                ' item's sheet. If sheetDefine fails the item is skipped and printCount stays
                ' unchanged.
                If sheetDefine(exlApl.WorkSheets(printCount + 1)) = False Then
                    errProc("frmZaikoMei-zaikoMeiExcel", "ｼｰﾄ定義に失敗しました。")
                    GoTo nextZaiko
                End If

                ' sheetRow is incremented before each write, so data begins at row 5. Rows 1 to 3
                ' are later set as repeating print titles.
                sheetRow = 4
                ' The running balance starts from zaiTasu plus zaiKuri. For example, 100 + 20
                ' gives 120, and a case "1" row with cmpMark 1 and FS50180R 30 then leaves 90 in
                ' column 7.
                zaikoTotalTasu = zaikoArrayList.Item(loopCount2).zaiTasu + zaikoArrayList.Item(loopCount2).zaiKuri
                ' hasu is reset for each sheet. Together with shiteDay, which carries over between
                ' sheets, it decides when columns 1 and 2 are written.
                hasu = 0

                exlSheet = exlApl.WorkSheets(printCount + 1)

                For loopCount = 0 To sqlAns.Count - 1

                    'Page見出設定
                    If sheetRow = 4 Then

                        ' sheetRow is 4 only before the first row is written, so the header is
                        ' built once per sheet from the opening balance. A header failure is
                        ' reported and processing continues.
                        If hedFunc(exlApl.WorkSheets(printCount + 1), zaikoArrayList, loopCount2, zaikoTotalTasu) = False Then
                            errProc("frmZaikoMei-zaikoMeiExcel", "見出し作成に失敗しました。")
                        End If

                    End If

                    sheetRow = sheetRow + 1

                    ' Columns 1 and 2 are filled only when FS50020R or FS50050R differs from the
                    ' last written row, so repeated values are left blank on the rows that follow.
                    If shiteDay <> sqlAns.Item(loopCount).FS50020R _
                        Or hasu <> sqlAns.Item(loopCount).FS50050R Then

                        exlSheet.Cells(sheetRow, 1).Value = sqlAns.Item(loopCount).FS50030R

                        exlSheet.Cells(sheetRow, 2).Value = sqlAns.Item(loopCount).FS50050R

                        hasu = sqlAns.Item(loopCount).FS50050R

                        shiteDay = sqlAns.Item(loopCount).FS50020R

                    End If

                    '文字設定
                    exlSheet.Cells(sheetRow, 3).Value = kName(sqlAns.Item(loopCount).FS50010R, _
                        sqlAns.Item(loopCount).FS50020R)

                    '取引先名称の取得
                    If sqlAns.Item(loopCount).FS50070R <> " " Then

                        ' Clearing itemMei makes a code that is not found write an empty cell
                        ' rather than the previous row's name. Column 4 is untouched when FS50070R
                        ' is a single space.
                        itemMei = Nothing

                        ' When FS50020R is "1" the code is looked up in syuCode and the name taken
                        ' from FT10060R; otherwise toriCode and FS10060R are used.
                        If sqlAns.Item(loopCount).FS50020R = "1" Then

                            syuCount = syuCode.IndexOf(sqlAns.Item(loopCount).FS50070R)

                            If syuCount <> -1 Then
                                itemMei = syuArray.Item(syuCount).FT10060R
                            End If

                        Else

                            toriCount = toriCode.IndexOf(sqlAns.Item(loopCount).FS50070R)

                            If toriCount <> -1 Then
                                itemMei = toriArray.Item(toriCount).FS10060R
                            End If

                        End If

                        exlSheet.Cells(sheetRow, 4).Value = itemMei

                    End If

                    '金額
                    Select Case sqlAns.Item(loopCount).FS50010R
                        ' FS50010R chooses the column. "1" goes to column 6 and is subtracted from
                        ' the balance, "3" goes to column 5 and is added, and "5" splits on
                        ' FS50020R. Any other value leaves both columns and the balance alone but
                        ' still prints column 7.
                        Case "1"

                            exlSheet.Cells(sheetRow, 6).Value = _
                                Format(cmpMark(sqlAns.Item(loopCount).FS50010R, _
                                    sqlAns.Item(loopCount).FS50020R) * _
                                        sqlAns.Item(loopCount).FS50180R, editSu(0))

                            ' A cmpMark of -1 shows the quantity in ColorIndex 3; any other sign
                            ' uses ColorIndex 1.
                            If cmpMark(sqlAns.Item(loopCount).FS50010R, _
                            sqlAns.Item(loopCount).FS50020R) = -1 Then
                                With exlSheet.Range(exlSheet.Cells(sheetRow, 6), exlSheet.Cells(sheetRow, 6))
                                    .Font.ColorIndex = 3
                                End With
                            Else
                                With exlSheet.Range(exlSheet.Cells(sheetRow, 6), exlSheet.Cells(sheetRow, 6))
                                    .Font.ColorIndex = 1
                                End With
                            End If

                            ' For example, balance 120, cmpMark -1 and FS50180R 10 put -10 in
                            ' column 6 and raise the balance to 130.
                            zaikoTotalTasu = zaikoTotalTasu _
                                - (cmpMark(sqlAns.Item(loopCount).FS50010R, _
                                    sqlAns.Item(loopCount).FS50020R) * _
                                        sqlAns.Item(loopCount).FS50180R)

                        Case "3"

                            exlSheet.Cells(sheetRow, 5).Value = _
                                Format(cmpMark(sqlAns.Item(loopCount).FS50010R, _
                                    sqlAns.Item(loopCount).FS50020R) * _
                                    sqlAns.Item(loopCount).FS50180R, editSu(0))

                            If cmpMark(sqlAns.Item(loopCount).FS50010R, _
                            sqlAns.Item(loopCount).FS50020R) = -1 Then
                                With exlSheet.Range(exlSheet.Cells(sheetRow, 5), exlSheet.Cells(sheetRow, 5))
                                    .Font.ColorIndex = 3
                                End With
                            Else
                                With exlSheet.Range(exlSheet.Cells(sheetRow, 5), exlSheet.Cells(sheetRow, 5))
                                    .Font.ColorIndex = 1
                                End With
                            End If

                            ' This mirrors case "1" with the sign reversed. For example, balance
                            ' 120, cmpMark 1 and quantity 10 put 10 in column 5 and give 130.
                            zaikoTotalTasu = zaikoTotalTasu _
                                 + (cmpMark(sqlAns.Item(loopCount).FS50010R, _
                                     sqlAns.Item(loopCount).FS50020R) * _
                                        sqlAns.Item(loopCount).FS50180R)

                        Case "5"

                            ' No cmpMark is applied here. "1" adds to column 5, "2" subtracts into
                            ' column 6, and other values write no quantity.
                            Select Case sqlAns.Item(loopCount).FS50020R
                                Case "1"

                                    exlSheet.Cells(sheetRow, 5).Value = _
                                        Format(sqlAns.Item(loopCount).FS50180R, editSu(0))

                                    zaikoTotalTasu = zaikoTotalTasu + sqlAns.Item(loopCount).FS50180R

                                Case "2"

                                    exlSheet.Cells(sheetRow, 6).Value = _
                                        Format(sqlAns.Item(loopCount).FS50180R, editSu(0))

                                    zaikoTotalTasu = zaikoTotalTasu - sqlAns.Item(loopCount).FS50180R

                            End Select

                    End Select

                    '在庫数
                    With exlSheet
                        ' Column 7 holds the balance after this row, so the last data row matches
                        ' the carry-forward figure.
                        .Cells(sheetRow, 7).Value = Format(zaikoTotalTasu, editSu(0))
                    End With

                    With exlSheet.Cells(sheetRow, 8)
                        ' ワークシートを操作
                        .Value = sqlAns.Item(loopCount).FS50230R
                    End With

                Next

                '次月繰越部分追加()
                sheetRow = sheetRow + 1

                '罫線
                With exlSheet.Range(exlSheet.Cells(sheetRow, 1), exlSheet.Cells(sheetRow, 8))
                    '上罫線
                    .Borders(8).LineStyle = 1
                    ' 下罫線
                    .Borders(9).LineStyle = 1
                End With

                ' The result is not checked. It runs before the unit price is read from the same
                ' list.
                sqlAns1 = FZ60TG(inpDate, zaikoArrayList)

                ' The module name is needed because the local variable zaikoTanka hides the
                ' function of the same name.
                zaikoTanka = COMMONMDL.zaikoTanka(loopCount2, zaikoArrayList)

                With exlSheet
                    .Cells(sheetRow, 4).Value = "【次月繰越】" & "(評価単価:" & Format(zaikoTanka, "#####0.00") & ")"
                    .Cells(sheetRow, 7).Value = Format(zaikoTotalTasu, editSu(0))
                End With

                ' The stock amount comes from cmpDec applied to the final balance and the
                ' valuation price.
                kingaku = cmpDec(zaikoTotalTasu, zaikoTanka)

                With exlSheet
                    ' Text format keeps the bracketed string as written. {0,13:#,##0} right-aligns
                    ' the amount in 13 characters with thousands separators, so 1234567 becomes "
                    ' 1,234,567".
                    .Cells(sheetRow, 8).NumberFormat = "@"
                    .Cells(sheetRow, 8).Value = "(在庫金額;" & String.Format("{0,13:#,##0}", kingaku) & ")"
                    ' Rows 1 to 3 repeat on each printed page. A failure is reported and the sheet
                    ' is kept.
                    If printSetup(exlApl.WorkSheets(printCount + 1), "$1:$3", 0, 0) = False Then
                        errProc("frmZaikoMei-zaikoMeiExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                    End If
                    .UsedRange.Font.Size = 10
                End With

                ' printCount grows only after a complete sheet, so it both counts the sheets and
                ' positions the next one.
                printCount = printCount + 1

                exlSheet = Nothing

            End If

nextZaiko:
            ' This runs for every item, skipped ones included, so the progress count reaches the
            ' list size.
            barDisp("入出庫台帳", loopCount2, zaikoArrayList.Count, Nothing)

        Next

        '残ったSheet削除
        Dim sheetNo As Integer = 0
        ' For example, with three default sheets and two item sheets the order is item, item,
        ' Sheet2, Sheet3, so positions 3 and 4 are deleted. With printCount 0 the first sheet is
        ' still kept.
        For Each thisPrintChar In exlApl.Worksheets

            ' The item sheets are the first printCount sheets. Only default sheets after them are
            ' removed, and the first sheet is always kept.
            sheetNo += 1
            If sheetNo > 1 AndAlso sheetNo > printCount AndAlso Strings.Left(thisPrintChar.Name, 5) = "Sheet" Then
                thisPrintChar.Delete()
            End If

        Next

        ' This final call passes only the title, in the fourth argument.
        barDisp(Nothing, 0, 0, "入出庫台帳")
        Cursor.Current = Cursors.Default

        ' Selecting the first sheet before showing Excel opens the workbook on the first item's
        ' sheet.
        exlApl.Worksheets(1).Select()

        ' Excelの表示
        exlApl.Visible = True

procEnd:
        ' procEnd is reached both by normal completion and by the early GoTo exits.
        zaikoMeiExcel = True

    Catch ex As Exception
        ' Closes Excel, then rethrows with the original stack trace. Finally still releases Excel.
        If exlApl IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(exlApl) Then
            Try
                ' Turning alerts off lets Quit close the unsaved workbook without a prompt. Errors
                ' from Quit are swallowed so the original exception is what gets rethrown.
                exlApl.DisplayAlerts = False
                exlApl.Quit()
            Catch
            End Try
        End If
        Throw
    Finally

        ' On success Quit is never called, so Excel stays open and visible; this only drops this
        ' process's COM reference.
        If exlApl IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(exlApl) Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(exlApl)
        End If
        exlApl = Nothing

        'ガベージコレクション
        GC.Collect()

    End Try

    End Function


End Class
