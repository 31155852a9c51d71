' Writes the form's loaded bill rows (tegArray) into a new late-bound Excel workbook as a grouped
' list with group subtotals and a grand total. tgExcel first calls GetDispData, then loads a
' payment-method table (FT10 when cmbTeg reads 受取手形, otherwise FS10) and builds KOR, a list of its
' codes in the same order, so that KOR.IndexOf gives the record whose name is written. After
' excelFormat and a header helper, detail rows from row 3 down are grouped either by due date
' FS50240R (opDay checked) or by code FS50070R, and keiExcel writes each group's subtotal. A group
' breaks only when the key differs from the previous row's key, so equal keys are totalled
' together only if they are adjacent in tegArray.
Partial Public Class frmTegPRT
    Inherits System.Windows.Forms.Form

#Region "Excel出力"
    ''' <summary>
    ''' Returns True whenever no exception escapes, including when GetDispData returns False and no
    ''' workbook is opened; exceptions are rethrown after any hidden Excel instance has been quit.
    ''' </summary>
    Private Function tgExcel() As Boolean
        '手形一覧表をEXCELに書き出し
        Dim i As Integer        '汎用ｶｳﾝﾀ
        ' Payment-method records from FT10 or FS10 in code order; its indexes line up with those
        ' of KOR.
        Dim list As ArrayList   '支払方法ﾃｰﾌﾞﾙ保存用
        ' Index into list and KOR found by IndexOf; it is -1 when the code is not found, and the
        ' name cell is then left empty.
        Dim lp As Long          '支払方法行

        ' Current worksheet row; it starts at 2 and is incremented before each detail row, so the
        ' first detail lands on row 3 below the two header rows.
        Dim xlmin As Long     '行ｶｳﾝﾀ
        ' Key of the current group: the due date in the date layout, the payment-method code
        ' otherwise; vbNullString means no row has been seen yet.
        Dim bf As String        'ﾌﾞﾚｲｸ比較用
        ' IndexOf compares with Equals, so a row's code finds its record only if both value and
        ' type agree.
        Dim KOR As ArrayList    '支払方法ｺｰﾄﾞ保存用
        Dim sSQL As String          '個別SQL
        ' Detail rows in the current group; a subtotal is written only when this exceeds 1, so a
        ' single-row group gets no subtotal row.
        Dim nCnt As Integer     '個数
        ' Running total of FS50200R over every exported row; it is never reset and goes on the
        ' final total row.
        Dim dk As Long          '個別計
        ' Total of FS50200R for the current group, reset at each key change after its subtotal has
        ' been written.
        Dim gk As Long          '期日計

        'WINEXCELｵﾌﾞｼﾞｪｸﾄを取得する為のお呪い(ｵﾌﾞｼﾞｪｸﾄ名として有効なものであれば何でもいい)
        Dim objExcel As New Object

        i = 0                               '配列ｶｳﾝﾀ初期化
        xlmin = 0
        sSQL = vbNullString
        list = New ArrayList  '支払方法ﾃｰﾌﾞﾙ保存用
        KOR = New ArrayList
        lp = 0
        bf = vbNullString
        nCnt = 0
        gk = 0
        dk = 0              '個別計初期化
        Try
            Cursor.Current = Cursors.WaitCursor
            'ﾃﾞｰﾀ取得
            If Me.GetDispData Then

                'ﾃﾞｰﾀ取得
                If Me.cmbTeg.Text = "受取手形" Then
                    ' If the fetch fails, KOR stays empty, every lookup below returns -1 and the
                    ' name column stays blank.
                    sSQL = "select * from FT10 order by FT10010"
                    If FETCHCLS.fetchFT10(sSQL, list) Then
                        For i = 0 To list.Count - 1                            '明細数分ﾙｰﾌﾟ
                            ' One code per record, added in list order, keeps KOR and list
                            ' index-aligned.
                            KOR.Add(list(i).FT10010R)
                        Next
                    End If

                Else
                    sSQL = "select * from FS10 order by FS10010"
                    If FETCHCLS.fetchFS10(sSQL, list) Then
                        For i = 0 To list.Count - 1                            '明細数分ﾙｰﾌﾟ
                            KOR.Add(list(i).FS10010R)
                        Next
                    End If
                End If

                'Excel ｵｰﾌﾟﾝ
                objExcel = CreateObject("Excel.Application")

                ' objExcel is declared as Object, so every member below is bound at run time and a
                ' wrong member name fails only when that line is reached.
                With objExcel
                    'ﾌﾞｯｸを追加
                    .Workbooks.Add()
                    'ﾜｰｸｼｰﾄ"Sheet1"をアクティブにする
                    With .Worksheets("Sheet1")
                        .Select()

                        'ﾍｯﾀﾞ項目設定
                        If Me.excelFormat(objExcel.Worksheets("Sheet1")) = False Then

                            ' The outer If ends here, so no rows are written, yet the empty
                            ' workbook is still made visible below.
                            errProc("frmTegPRT-mkExcel", "ｼｰﾄ定義に失敗しました。")

                            '日付ﾌｫｰﾏｯﾄであれば
                        ElseIf Me.opDay.Checked = True Then

                            '見出し設定
                            If Me.dayHeader(objExcel.Worksheets("Sheet1")) = False Then

                                errProc("frmTegPRT-mkExcel", "見出し作成に失敗しました。")
                            Else

                                ' Rows 1 and 2 hold the header; the first increment inside the
                                ' loop moves to row 3.
                                xlmin = 2          '見出し行位置初期化
                                For i = 0 To Me.tegArray.Count - 1
                                    xlmin = xlmin + 1       '行進める
                                    ' The first row opens the first group, with no subtotal before
                                    ' it.
                                    If bf = vbNullString Then
                                        bf = Me.tegArray.Item(i).FS50240R
                                        .Cells(xlmin, 1).Value = Me.tegArray.Item(i).FS50240R        '支払期日

                                    Else    '2行目以降
                                        '支払期日が変わった

                                        If bf <> Me.tegArray.Item(i).FS50240R Then
                                            '行計出力

                                            If nCnt > 1 Then

                                                ' xlmin already points at the row meant for the new
                                                ' item, so the subtotal takes that row and the item
                                                ' moves one row down. Example: two rows of one date
                                                ' on rows 3 and 4; the next row, with a new date,
                                                ' gets xlmin 5, the subtotal goes on row 5 and the
                                                ' row itself on row 6.
                                                If Me.keiExcel(objExcel.Worksheets("Sheet1"), bf, gk, xlmin) = False Then
                                                    errProc("TegPRT-tgExcel", "期日計の印刷に失敗しました。")
                                                End If
                                                '行位置を進める(見出し行分)
                                                xlmin = xlmin + 1

                                            End If

                                            ' Starting a new group resets its count and subtotal,
                                            ' while the grand total dk keeps running.
                                            bf = Me.tegArray.Item(i).FS50240R
                                            gk = 0          '期日計を初期化
                                            nCnt = 0        '個数も初期化
                                            .Cells(xlmin, 1).Value = Me.tegArray.Item(i).FS50240R        '支払期日
                                        End If
                                    End If

                                    '****************************************************
                                    '通常の印刷を行う
                                    '****************************************************
                                    .Cells(xlmin, 1).Value = Me.tegArray.Item(i).FS50240R        '支払期日
                                    .Cells(xlmin, 2).Value = Me.tegArray.Item(i).FS50040R        '支払先
                                    .Cells(xlmin, 3).Value = Me.tegArray.Item(i).FS50050R        '手形番号

                                    '手形の場合
                                    If Me.cmbTeg.Text = "受取手形" Then

                                        ' Column 4 gets the payment-method name looked up by the
                                        ' row's FS50070R code; the two branches differ only in
                                        ' which table's name field is read.
                                        lp = KOR.IndexOf(Me.tegArray.Item(i).FS50070R)
                                        If lp <> -1 Then

                                            .Cells(xlmin, 4).Value = list(lp).FT10060R '支払方法名

                                        End If
                                    Else
                                        lp = KOR.IndexOf(Me.tegArray.Item(i).FS50070R)
                                        If lp <> -1 Then
                                            .Cells(xlmin, 4).Value = list(lp).FS10060R '支払方法名
                                        End If
                                    End If

                                    '作成依頼日
                                    .Cells(xlmin, 5).Value = Me.tegArray.Item(i).FS50120R

                                    ' Format$ stores the amount as text with thousands separators,
                                    ' so the cell holds a string; the raw numeric value is what is
                                    ' added to the totals.
                                    .Cells(xlmin, 6).Value = Format$(Me.tegArray.Item(i).FS50200R, "#,##0") '発送依頼金額
                                    .Cells(xlmin, 7).Value = Me.tegArray.Item(i).FS50140R

                                    '受取日
                                    .Cells(xlmin, 8).Value = Me.tegArray.Item(i).FS50230R
                                    nCnt = nCnt + 1
                                    gk = gk + Me.tegArray.Item(i).FS50200R       '期日計
                                    dk = dk + Me.tegArray.Item(i).FS50200R       '個別計
                                    ' Progress display, given the current index and the total row
                                    ' count.
                                    barDisp("未決済手形一覧表", i, Me.tegArray.Count)

                                Next i
                                '***************************************************************
                                'ﾙｰﾌﾟ終了後のﾌﾞﾚｲｸ処理をこちらに移動 2002.12.14
                                '***************************************************************
                                If nCnt > 1 Then
                                    ' At loop end xlmin is still on the last detail row, so,
                                    ' unlike the in-loop break, the final subtotal first needs a
                                    ' fresh row.
                                    xlmin = xlmin + 1
                                    If Me.keiExcel(objExcel.Worksheets("Sheet1"), bf, gk, xlmin) = False Then
                                        errProc("frmTegPRT-tgExcel", "期日計の印刷に失敗しました。")
                                    End If

                                End If

                                ' The grand total goes on the next free row after the last detail
                                ' or subtotal.
                                xlmin = xlmin + 1

                                '中央揃え
                                .Range(.Cells(xlmin, 1), .Cells(xlmin, 2)).HorizontalAlignment = -4108
                                '罫線
                                With .Range(.Cells(xlmin, 1), .Cells(xlmin, 8))
                                    .Borders(8).LineStyle = 1               '上線
                                    .Borders(9).LineStyle = 1               '下線
                                End With

                                With .Range(.Cells(xlmin, 4), .Cells(xlmin, 4))
                                    ' The label goes in column 4 here and is closed by the ")" in
                                    ' column 7, bracketing the total in column 6.
                                    .Value = "(◆◇　合計　◇◆"                               '文字
                                End With
                                ' With an empty tegArray, dk is 0 and this total row sits on row
                                ' 3.
                                .Cells(xlmin, 6).Value = Format$(dk, "###,##0")   '個別計
                                .Cells(xlmin, 7).Value = ")"
                                'ページ設定
                                If printSetup(objExcel.Worksheets("Sheet1"), "$1:$2") = False Then

                                    errProc("frmTegPRT-mkExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                                End If

                                ' Applied after all writing, so it also covers the total row.
                                .UsedRange.Font.Size = 10        '印刷範囲の文字ｻｲｽﾞ 
                                ' Leaves the selection on the first detail row when the workbook
                                ' is shown.
                                .Cells(3, 1).Select()            'A3にｶｰｿﾙ移動
                                Call barDisp(, , , "未決済手形一覧表")
                            End If

                        Else    '日付ﾌｫｰﾏｯﾄでない

                            'タイトル＆見出し
                            If Me.tkHeader(objExcel.Worksheets("Sheet1")) = False Then
                                errProc("frmTegPRT-mkExcel", "見出し作成に失敗しました。")
                            Else

                                ' Same row layout as the date branch: rows 1 and 2 are headers and
                                ' details start at row 3.
                                xlmin = 2          '行位置初期化

                                For i = 0 To Me.tegArray.Count - 1
                                    xlmin = xlmin + 1       '行位置1つ進める
                                    '最初の1回目だけ実行
                                    If bf = vbNullString Then
                                        ' Here the group key is the payment-method code, and its
                                        ' name is written only once, in column 1 of the group's
                                        ' first row.
                                        bf = Me.tegArray.Item(i).FS50070R
                                        '手形申込の場合受取手形ﾃｰﾌﾞﾙから
                                        If Me.cmbTeg.Text = "受取手形" Then

                                            lp = KOR.IndexOf(bf)   '支払方法ﾃｰﾌﾞﾙからﾚｺｰﾄﾞ取得
                                            If lp <> -1 Then
                                                'データを出力
                                                .Cells(xlmin, 1).Value = list(lp).FT10060R    '支払方法名
                                            End If
                                        Else
                                            lp = KOR.IndexOf(bf)
                                            If lp <> -1 Then .Cells(xlmin, 1).Value = list(lp).FS10060R '支払方法名
                                        End If
                                    Else

                                        ' Same break rule as the date layout, with the code in
                                        ' place of the due date: the subtotal takes the current
                                        ' row, and the new group's first row, with its name in
                                        ' column 1, moves one row down.
                                        If bf <> Me.tegArray.Item(i).FS50070R Then    '支払方法が変わった
                                            '==================計出力===================
                                            If nCnt > 1 Then
                                                If Me.keiExcel(objExcel.Worksheets("Sheet1"), bf, gk, xlmin) = False Then
                                                    errProc("TegPRT-tgExcel", "取引先計の印刷に失敗しました。")
                                                End If
                                                xlmin = xlmin + 1

                                            End If

                                            '手形申込の場合
                                            If Me.cmbTeg.Text = "受取手形" Then

                                                lp = KOR.IndexOf(Me.tegArray.Item(i).FS50070R)
                                                If lp <> -1 Then

                                                    .Cells(xlmin, 1).Value = list(lp).FT10060R    '取引先名
                                                End If

                                            Else
                                                lp = KOR.IndexOf(Me.tegArray.Item(i).FS50070R)
                                                If lp <> -1 Then
                                                    .Cells(xlmin, 1).Value = list(lp).FS10060R    '取引先名略称
                                                End If
                                            End If
                                            ' bf is updated only after the name lookup, which uses
                                            ' the row's own code.
                                            bf = Me.tegArray.Item(i).FS50070R
                                            gk = 0
                                            nCnt = 0
                                        End If

                                    End If

                                    ' The text format is set before the value is written, so the
                                    ' due date string is kept as given instead of being converted
                                    ' by Excel.
                                    .Cells(xlmin, 2).NumberFormat = "@"                              '書式設定
                                    .Cells(xlmin, 2).Value = Me.tegArray.Item(i).FS50240R        '支払期日
                                    .Cells(xlmin, 3).Value = Me.tegArray.Item(i).FS50040R        '支払先
                                    .Cells(xlmin, 4).Value = Me.tegArray.Item(i).FS50050R        '手形番号
                                    .Cells(xlmin, 5).Value = Me.tegArray.Item(i).FS50120R        '作成依頼日
                                    .Cells(xlmin, 6).Value = Format$(Me.tegArray.Item(i).FS50200R, "#,##0") '発送依頼金額
                                    .Cells(xlmin, 7).Value = Me.tegArray.Item(i).FS50140R
                                    .Cells(xlmin, 8).Value = Me.tegArray.Item(i).FS50230R

                                    ' Counters are updated after the cells are written, so each
                                    ' subtotal covers exactly the rows above it in its group.
                                    nCnt = nCnt + 1
                                    gk = gk + Me.tegArray.Item(i).FS50200R
                                    dk = dk + Me.tegArray.Item(i).FS50200R
                                    Call barDisp("未決済手形一覧表", i, Me.tegArray.Count)

                                Next i
                                ' Closes the last group as in the date layout; the subtotal takes
                                ' the row after the last detail.
                                If nCnt > 1 Then
                                    xlmin = xlmin + 1
                                    If Me.keiExcel(objExcel.Worksheets("Sheet1"), bf, gk, xlmin) = False Then
                                        errProc("frmTegPRT-tgExcel", "取引先計の印刷に失敗しました。")
                                    End If
                                End If
                                xlmin = xlmin + 1

                                'ﾙｰﾌﾟ終了後のﾌﾞﾚｲｸ処理をこちらに移動 2002.12.14
                                '中央揃え
                                .Range(.Cells(xlmin, 1), .Cells(xlmin, 2)).HorizontalAlignment = -4108
                                '罫線
                                With .Range(.Cells(xlmin, 1), .Cells(xlmin, 8))
                                    .Borders(8).LineStyle = 1               '上線
                                    .Borders(9).LineStyle = 1               '下線
                                End With

                                ' In this layout the label sits in column 1, where the group names
                                ' are.
                                With .Range(.Cells(xlmin, 1), .Cells(xlmin, 1))
                                    .Value = "(◆◇　合計　◇◆"                               '文字
                                End With
                                .Cells(xlmin, 6).Value = Format$(dk, "###,##0")   '個別計
                                .Cells(xlmin, 7).Value = ")"

                                'ページ設定
                                If printSetup(objExcel.Worksheets("Sheet1"), "$1:$2") = False Then

                                    errProc("frmTegPRT-mkExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                                End If
                                .UsedRange.Font.Size = 10        '印刷範囲の文字ｻｲｽﾞ 
                                .Cells(3, 1).Select()            'A3にｶｰｿﾙ移動
                                Call barDisp(, , , "未決済手形一覧表")
                            End If
                        End If '日付指定なしの場合
                    End With
                    ' Excel keeps running after the Finally block drops this reference, because it
                    ' has been made visible.
                    Cursor.Current = Cursors.Default
                    'EXCEL表示
                    .Visible = True
                End With
            End If

            Return True
        Catch ex As Exception
            ' objExcel starts as a plain Object, so IsComObject is False until CreateObject
            ' succeeds; a hidden instance is quit so no invisible Excel process is left, while a
            ' visible one is left to the user.
            If System.Runtime.InteropServices.Marshal.IsComObject(objExcel) AndAlso Not objExcel.Visible Then
                objExcel.Quit()
            End If
            ' Rethrows with the original stack; the Finally block still runs.
            Throw
        Finally
            ' Releases the COM wrapper for objExcel on every exit path, success or failure.
            If System.Runtime.InteropServices.Marshal.IsComObject(objExcel) Then
                If System.Runtime.InteropServices.Marshal.IsComObject(objExcel) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objExcel)
            End If
            objExcel = Nothing
            ' Prompts collection of the COM wrappers for Workbooks, Worksheets, Cells and Range
            ' objects obtained inside the With blocks, which are never released one by one.
            GC.Collect()
        End Try
    End Function
#End Region

End Class
