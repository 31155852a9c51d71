' Builds an Excel invoice workbook with one block per customer row checked in sei_r_header, and
' shows it to the user. Each block has a customer line, a column header, detail lines read from
' FS50 through FETCHCLS.fetchMei, and total rows taken from the matching FT10ArrayList entry. The
' same index i is used for both the list view and FT10ArrayList, so the two must hold the same
' customers in the same order. When optsudo is checked, the previous-balance and payment rows are
' left out and the detail query uses a single date instead of a range.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmSeikyu
    Inherits System.Windows.Forms.Form
    '****************************************************************************************************************
    '* クラス名       :frmSeikyu                                                                                             *
    '* 処理概要       :請求処理クラス                                                                                    *
    '****************************************************************************************************************
    Private Function SeikyuReiExcel(ByRef FT10ArrayList As ArrayList) As Boolean
        ' Starts as a plain Object so the Marshal.IsComObject checks in Catch and Finally are
        ' False if GetDispData fails before Excel is created.
        Dim objExcel As Object = New Object
        Dim i As Integer = 0
        Dim k As Long = 0
        ' Current sheet row; it is only ever increased, so all customers go down one column of
        ' rows on Sheet1.
        Dim lGyou As Long = 1
        Dim strMsgBrk As String = Nothing
        Dim strSel As String = Nothing
        Dim lWari As Single = 0
        Dim jj As Long = 0
        Dim lCyo As Long = 0
        Dim lToCnt As Long = 0
        Dim myBook As Object
        ' Set after the first checked customer, so the title row and column widths are written
        ' only once.
        Dim lAllTarget As Boolean = False

        Try
            '一覧取得
            If GetDispData() = True Then

                'EXCELの起動
                objExcel = CreateObject("Excel.Application")
                '警告メッセージを無効
                objExcel.Application.DisplayAlerts = False
                ' Alias for the Excel application; it is used to add the workbook and later to
                ' make Excel visible.
                myBook = objExcel
                'ブックの追加
                myBook.Workbooks.Add()

                With myBook.Worksheets("Sheet1")
                    .Select()

                    ' Walks every list row but acts only on checked ones; i also indexes
                    ' FT10ArrayList.
                    For i = 0 To sei_r_header.Items.Count - 1 Step 1
                        If sei_r_header.Items.Item(i).Checked = True Then
                            '初回対象だった場合ヘッダーを設定
                            If lAllTarget = False Then
                                ' Row 1 holds the title over B:D and the closing date over F:G;
                                ' -4108 is Excel's centre alignment.
                                .Cells(lGyou, 2).Value = "≪　請求書　≫"
                                With .Range(.Cells(lGyou, 2), .Cells(lGyou, 4))
                                    .MergeCells = True
                                    .HorizontalAlignment = -4108
                                End With
                                ' Heading of year, month and shimeChar of the day, joined by sMark
                                ' and ending in 締.
                                .Cells(lGyou, 6).Value = cmbNen.Text & sMark & cmbMonth.Text & sMark & shimeChar(cmbDay.Text) & "締"
                                With .Range(.Cells(lGyou, 6), .Cells(lGyou, 7))
                                    .MergeCells = True
                                    .HorizontalAlignment = -4108
                                End With

                                '幅設定
                                .Columns("A").ColumnWidth = 9.5
                                .Columns("B").ColumnWidth = 9.5
                                .Columns("C").ColumnWidth = 6
                                .Columns("D").ColumnWidth = 33
                                .Columns("E").ColumnWidth = 8
                                .Columns("F").ColumnWidth = 9
                                .Columns("G").ColumnWidth = 10
                                lAllTarget = True
                            End If

                            lGyou = lGyou + 1
                            ' The customer line is merged over A:D and left-aligned (-4131); -4152
                            ' below is right alignment.
                            .Cells(lGyou, 1).Value = FT10ArrayList.Item(i).uriCode & " " & FT10ArrayList.Item(i).uriName & " 様"
                            With .Range(.Cells(lGyou, 1), .Cells(lGyou, 4))
                                .MergeCells = True
                                .HorizontalAlignment = -4131
                            End With

                            lGyou = lGyou + 1
                            With .Range(.Cells(lGyou, 1), .Cells(lGyou, 2))
                                .HorizontalAlignment = -4152
                            End With
                            .Cells(lGyou, 1).Value = "伝票日付"
                            .Cells(lGyou, 2).Value = "伝票No"
                            .Cells(lGyou, 3).Value = "区分"
                            .Cells(lGyou, 4).Value = "商品名"
                            With .Range(.Cells(lGyou, 5), .Cells(lGyou, 7))
                                .HorizontalAlignment = -4152
                            End With
                            .Cells(lGyou, 5).Value = "数量"
                            .Cells(lGyou, 6).Value = "単価"
                            .Cells(lGyou, 7).Value = "金額"
                            With .Range(.Cells(lGyou, 1), .Cells(lGyou, 7))
                                ' Borders 8 and 9 are the top and bottom edges, and LineStyle 1 is
                                ' a continuous line, so the column header is ruled above and
                                ' below.
                                .Borders(8).LineStyle = 1
                                .Borders(9).LineStyle = 1
                            End With

                            ' The previous-balance row appears only when optsudo is unchecked,
                            ' matching the formula for the amount due further down.
                            If optsudo.Checked = False Then
                                lGyou = lGyou + 1
                                With .Range(.Cells(lGyou, 6), .Cells(lGyou, 6))
                                    .HorizontalAlignment = -4152
                                    .Value = "前回請求"
                                End With
                                .Cells(lGyou, 7).Value = Format(FT10ArrayList.Item(i).urizZan, "#,##0")
                            End If

                            ' The first column of the checked row is the key matched against
                            ' FS50070.
                            strMsgBrk = sei_r_header.Items(i).SubItems(0).Text

                            'データの取得
                            strSel = "select * from FS50"           '請求明細データ
                            ' With optsudo checked, only FS50010 = '1' rows on the exact selRDate
                            ' are read; otherwise rows with FS50010 up to '2' between selRDate and
                            ' selRtoDate are read. Single quotes are doubled so the values stay
                            ' string literals.
                            If optsudo.Checked = True Then
                                strSel = strSel & " where FS50010 = '1'"
                                strSel = strSel & " and FS50040 = '" & Replace(selRDate(), "'", "''") & "'"
                            Else
                                strSel = strSel & " where FS50010 <= '2'"
                                strSel = strSel & " and FS50040 between '" & Replace(selRDate(), "'", "''") & "'"
                                strSel = strSel & " and '" & Replace(selRtoDate(), "'", "''") & "'"
                            End If
                            strSel = strSel & " and FS50060 <> " & 99
                            strSel = strSel & " and FS50070 = '" & Replace(strMsgBrk, "'", "''") & "'"
                            strSel = strSel & " and FS50120 <> 'zeicode'"
                            ' Rows are sorted by key, date, slip number and FS50060, which is the
                            ' order they are printed in.
                            strSel = strSel & " order by FS50070,FS50040,FS50050,FS50060"

                            ' When fetchMei returns False, no detail lines are written, but the
                            ' totals below are still printed from FT10ArrayList.
                            If FETCHCLS.fetchMei(strSel, FS50ArrayList) = True Then

                                'ポインタをビジー状態にする
                                Cursor.Current = Cursors.WaitCursor

                                '消費税明細を生成
                                uriMeiGkAdd(FT10ArrayList, FS50ArrayList, i)

                                '売掛明細データで繰り返し
                                For k = 0 To FS50ArrayList.Count - 1
                                    ' Every entry uses one row, including a last entry with a zero
                                    ' amount, which leaves that row blank.
                                    lGyou = lGyou + 1
                                    ' Every entry except the last is printed as a full detail
                                    ' line; the last one, which exists after uriMeiGkAdd has run,
                                    ' is printed only as a name and an amount.
                                    If FS50ArrayList.Count - 1 <> k Then
                                        .Cells(lGyou, 1).Value = FS50ArrayList.Item(k).FS50030R
                                        .Cells(lGyou, 2).Value = FS50ArrayList.Item(k).FS50050R

                                        ' Kind '1' lines show quantity, unit price and amount,
                                        ' with quantity and amount multiplied by cmpMark of the
                                        ' two code fields; other kinds show only the hName label,
                                        ' FS50230R and the amount, unchanged.
                                        If FS50ArrayList.Item(k).FS50010R = "1" Then
                                            .Cells(lGyou, 3).Value = kName(FS50ArrayList.Item(k).FS50010R, FS50ArrayList.Item(k).FS50020R)
                                            .Cells(lGyou, 4).Value = FS50ArrayList.Item(k).FS50140R

                                            ' Quantity is held in a Single so fractional values
                                            ' survive the editSu(0) format.
                                            lWari = FS50ArrayList.Item(k).FS50180R * cmpMark(FS50ArrayList.Item(k).FS50010R, FS50ArrayList.Item(k).FS50020R)
                                            .Cells(lGyou, 5).Value = Format(lWari, editSu(0))

                                            .Cells(lGyou, 6).Value = Format(FS50ArrayList.Item(k).FS50190R, "#######.##")

                                            jj = FS50ArrayList.Item(k).FS50200R * cmpMark(FS50ArrayList.Item(k).FS50010R, FS50ArrayList.Item(k).FS50020R)
                                            .Cells(lGyou, 7).Value = Format(jj, "###,###,##0")

                                            ' lCyo and lToCnt are running totals for the two line
                                            ' kinds; the total rows below take their values from
                                            ' FT10ArrayList, not from these sums.
                                            lCyo = lCyo + FS50ArrayList.Item(k).FS50200R * cmpMark(FS50ArrayList.Item(k).FS50010R, FS50ArrayList.Item(k).FS50020R)
                                        Else
                                            .Cells(lGyou, 3).Value = hName(FS50ArrayList.Item(k).FS50020R)
                                            .Cells(lGyou, 4).Value = FS50ArrayList.Item(k).FS50230R
                                            .Cells(lGyou, 7).Value = Format(FS50ArrayList.Item(k).FS50200R, "###,##0")
                                            lToCnt = lToCnt + FS50ArrayList.Item(k).FS50200R
                                        End If
                                    ElseIf FS50ArrayList.Item(k).FS50200R <> 0 Then
                                        .Cells(lGyou, 4).Value = FS50ArrayList.Item(k).FS50140R
                                        jj = FS50ArrayList.Item(k).FS50200R * cmpMark(FS50ArrayList.Item(k).FS50010R, FS50ArrayList.Item(k).FS50020R)
                                        .Cells(lGyou, 7).Value = Format(jj, "###,###,##0")
                                    End If
                                Next k
                            End If

                            ' Payment total, shown only when the previous balance is also shown.
                            If optsudo.Checked = False Then
                                lGyou = lGyou + 1
                                With .Range(.Cells(lGyou, 6), .Cells(lGyou, 6))
                                    .HorizontalAlignment = -4152
                                    .Value = "入金合計"
                                End With
                                .Cells(lGyou, 7).Value = Format(FT10ArrayList.Item(i).uriNyu, "#,##0")
                            End If

                            lGyou = lGyou + 1
                            With .Range(.Cells(lGyou, 6), .Cells(lGyou, 6))
                                .HorizontalAlignment = -4152
                                .Value = "売上合計"
                            End With
                            .Cells(lGyou, 7).Value = Format(FT10ArrayList.Item(i).uriUri, "#,##0")

                            lGyou = lGyou + 1
                            With .Range(.Cells(lGyou, 6), .Cells(lGyou, 6))
                                .HorizontalAlignment = -4152
                                .Value = "消費税"
                            End With
                            .Cells(lGyou, 7).Value = Format(FT10ArrayList.Item(i).uriZei, "#,##0")

                            lGyou = lGyou + 1
                            With .Range(.Cells(lGyou, 6), .Cells(lGyou, 6))
                                .HorizontalAlignment = -4152
                                .Value = "今回請求"
                            End With

                            If optsudo.Checked = False Then
                                ' Amount due = previous balance − payments + sales + tax; for
                                ' example 10,000 − 4,000 + 5,000 + 500 = 11,500. With optsudo
                                ' checked it is only sales + tax, which gives 5,500 for the same
                                ' figures.
                                jj = FT10ArrayList.Item(i).urizZan - FT10ArrayList.Item(i).uriNyu + FT10ArrayList.Item(i).uriUri + FT10ArrayList.Item(i).uriZei
                            Else
                                jj = FT10ArrayList.Item(i).uriUri + FT10ArrayList.Item(i).uriZei
                            End If
                            .Cells(lGyou, 7).Value = Format(jj, "#,##0")

                            ' The page setup is applied again for each customer, with row 1 set as
                            ' the print title row so the heading repeats on every page; a failure
                            ' is reported through errProc but does not stop the export.
                            If printSetup(objExcel.Worksheets("Sheet1"), "$1:$1", 0, 0) = False Then
                                errProc("frmSeikyu-SeikyuExcel", "印刷後ﾍﾟｰｼﾞ設定に失敗しました。")
                            End If

                            ' Applied to the whole used range each time, so rows added since the
                            ' last customer also get the 10-point font.
                            .UsedRange.Font.Size = 10

                            '改ページ
                            .Rows(lGyou + 1).PageBreak = -4135

                            ' Progress reports i against the full FT10ArrayList count, so
                            ' unchecked rows still count toward the total.
                            barDisp("請求書", i, FT10ArrayList.Count, Nothing)
                        End If

                    Next i

                    ' A final call with zero counts after the loop, passing the title in the last
                    ' argument instead of the first.
                    barDisp(Nothing, 0, 0, "請求書")

                End With

                Cursor.Current = Cursors.Default

                ' Showing Excel hands the workbook to the user; after this the Catch block no
                ' longer quits it.
                myBook.Visible = True
                myBook = Nothing
                objExcel.Application.DisplayAlerts = True
            End If

            ' Also returns True when GetDispData fails, in which case no workbook is made.
            SeikyuReiExcel = True
        Catch ex As Exception
            ' Quits Excel only if it was created and never shown, so a failed export leaves no
            ' hidden instance; the exception is then rethrown to the caller.
            If System.Runtime.InteropServices.Marshal.IsComObject(objExcel) AndAlso Not objExcel.Visible Then
                objExcel.Quit()
            End If
            Throw
        Finally
            'オブジェクトを解放
            If System.Runtime.InteropServices.Marshal.IsComObject(objExcel) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objExcel)
            ' The COM reference is released in every case, while a visible Excel stays open for
            ' the user.
            objExcel = Nothing
            'GC
            GC.Collect()
        End Try
    End Function


End Class
