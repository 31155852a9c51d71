' Builds a customer ledger workbook in Excel through late-bound COM automation, with one worksheet
' per customer. Each customer entry that passes xyLafTkPrt and xyLafSet gets a sheet named after
' its customer code. That sheet is formatted by xyLafFormat, given a header by xyLafTkHeader and
' filled with one row per entry of FT47ArrayList, and then its page is set up. Product names come
' from the FS30 product master, which is fetched once up front and looked up by code. Leftover
' default sheets are removed and Excel is shown only when at least one sheet was written.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

    '************************************************************************************************
    '* システム名    : 得意先台帳作成
    '* 
    '* モジュール名  : xyLafTkExcel
    '* 
    '* 機能　　　　　： Excelデータ出力(データ行部分)
    '* 　　　　　　　　　
    '* 
    '* 引数          :    I/O     TYPE        Name
    '* 　　　　　　 :    ―――――――――――――――――――――――
    '*　　　　　　  :    I       ArrayList   FT10ArrayList   '得意先台帳⇒更新後の得意先台帳
    '*                                                   : 
    '* 
    '* 
    '* 復帰値        :   True    -   成功
    '* 
    '************************************************************************************************
    Private Function xyLafTkExcel(ByRef FT10ArrayList As ArrayList) As Boolean
        Dim MyXL As Object = New Object
        Dim StdExcel As Object = New Object
        Dim i As Integer
        Dim iRow As Long
        Dim saisyo As Boolean
        Dim xlTCount As Integer      'Sheet追加用Workシートカウンタ
        Dim xlSyoRecArray As ArrayList
        Dim myNum As Long
        Dim wkTempCnt As Long
        Dim tkRuri As Long
        Dim tkRara As Long
        i = 0
        wkTempCnt = 0
        iRow = 1
        saisyo = False
        xlTCount = 0               ' Sheetシート数
        tkRuri = 0
        tkRara = 0
        Dim xlSyuu As Single
        xlSyuu = 0.0#

        '***FS30:商品マスターからデータを取得
        Dim xlSyohinMArray As New ArrayList        '取得用
        Dim xlSQL As String = Nothing
        xlSyoRecArray = New ArrayList
        myNum = 0
        Try
            xlSQL = "select * from FS30 order by FS30010"             '商品マスター
            If FETCHCLS.fetchFS30(xlSQL, xlSyohinMArray) Then
                ' xlSyoRecArray holds only the product codes, in the same order as xlSyohinMArray,
                ' so an index found by IndexOf in one list also addresses the matching record in
                ' the other. If the fetch returns False, both lists stay empty and every product
                ' name cell is left blank.
                For i = 0 To xlSyohinMArray.Count - 1
                    xlSyoRecArray.Add(xlSyohinMArray(i).FS30010R)
                Next
            End If
            MyXL = CreateObject("Excel.Application")

            ' Alerts are off so that deleting the leftover default sheets later does not stop on a
            ' confirmation prompt. They are switched back on before Excel is shown.
            MyXL.Application.DisplayAlerts = False
            With MyXL
                .Workbooks.Add()
                For i = 0 To FT10ArrayList.Count - 1          ' FT10の要素数分記入
                    ' Because of AndAlso, xyLafSet runs only when xyLafTkPrt succeeds. A customer
                    ' that fails either call gets no sheet, but the progress call at the end of
                    ' the loop still runs for it.
                    If xyLafTkPrt(FT10ArrayList, i) AndAlso xyLafSet(i) Then
                        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                        ' The first written customer reuses the workbook's Sheet1, and each later
                        ' one is added after the last written sheet, so the new sheet sits at
                        ' index xlTCount+1. For example, with two sheets written, the third is
                        ' added after sheet 2 and becomes sheet 3.
                        If xlTCount = 0 Then
                            .Worksheets("Sheet1").Name = FT10ArrayList.Item(i).tkCode
                        Else
                            .Worksheets.Add(after:=.Worksheets(xlTCount))
                            .ActiveSheet.Name = FT10ArrayList.Item(i).tkCode
                        End If
                        ' When formatting fails, the failure is reported, no rows are written and
                        ' xlTCount is not advanced. A failed header is also reported, but the rows
                        ' are still written.
                        If xyLafFormat(MyXL.WorkSheets(xlTCount + 1)) = False Then
                            Call COMMONMDL.errProc("frmUriSyohin-xyLafTkExcel", "ｼｰﾄ定義に失敗しました。")
                        Else
                            ' Rows 1 to 3 are left for the header, which is written on the first
                            ' pass while iRow is still 3, and data starts at row 4. tkRuri and
                            ' tkRara are this customer's totals and serve as denominators for
                            ' columns 11 and 12.
                            iRow = 3                         '' 記入位置(行)
                            tkRuri = FT10ArrayList.Item(i).tkRuri
                            tkRara = FT10ArrayList.Item(i).tkRara
                            With .WorkSheets(xlTCount + 1)
                                For wkTempCnt = 0 To FT47ArrayList.Count - 1

                                    If (iRow = 3) Then
                                        If xyLafTkHeader(MyXL.WorkSheets(xlTCount + 1), FT10ArrayList, i) = False Then
                                            Call COMMONMDL.errProc("frmUriSyouhin-xylafTkExcel", "ヘッダー作成に失敗しました。")
                                        End If
                                    End If
                                    iRow = iRow + 1
                                    ' The text format keeps a code such as 00123 from being turned
                                    ' into the number 123.
                                    .Cells(iRow, 1).NumberFormat = "@"   '' 空白セル解消対応【商品コード】
                                    .Cells(iRow, 1).Value = FT47ArrayList(wkTempCnt).xySyCode                 '商品コード
                                    ' Only the last entry of FT47ArrayList is treated as the
                                    ' totals row. It gets a label instead of a product name and
                                    ' leaves the quantity and unit price columns empty, while its
                                    ' amount and ratio columns are filled like any other row.
                                    If (FT47ArrayList.Count - 1 <> wkTempCnt) Then
                                        myNum = xlSyoRecArray.IndexOf(FT47ArrayList(wkTempCnt).xySyCode)
                                        If (myNum <> -1) Then
                                            .Cells(iRow, 2).Value = xlSyohinMArray(myNum).FS30030R              '商品名
                                        End If
                                    Else
                                        .Cells(iRow, 2).Value = "◆◇　合計　◇◆"
                                    End If
                                    If (FT47ArrayList.Count - 1 <> wkTempCnt) Then
                                        .Cells(iRow, 3).Value = Format(FT47ArrayList(wkTempCnt).xyMsu, COMMONMDL.editSu(0))
                                    End If
                                    .Cells(iRow, 4).Value = Format(FT47ArrayList(wkTempCnt).xyMuri, "#,##0")
                                    .Cells(iRow, 5).Value = Format(FT47ArrayList(wkTempCnt).xyMara, "#,##0")
                                    ' The margin ratio is margin over sales as a percentage with
                                    ' two decimals, and a zero on either side writes 0.00% instead
                                    ' of dividing. For example, xyMara 250 and xyMuri 1000 give
                                    ' 250/1000*100 = 25.00%.
                                    If (FT47ArrayList(wkTempCnt).xyMuri <> 0) And (FT47ArrayList(wkTempCnt).xyMara <> 0) Then
                                        xlSyuu = FT47ArrayList(wkTempCnt).xyMara / FT47ArrayList(wkTempCnt).xyMuri * 100
                                    Else
                                        xlSyuu = 0
                                    End If
                                    .Cells(iRow, 6).Value = Format(xlSyuu, "###0.00") & "%"
                                    ' Columns 7 to 10 repeat the quantity, sales, margin and ratio
                                    ' layout of columns 3 to 6 for xyRsu, xyRuri and xyRara.
                                    If (FT47ArrayList.Count - 1 <> wkTempCnt) Then
                                        .Cells(iRow, 7).Value = Format(FT47ArrayList(wkTempCnt).xyRsu, COMMONMDL.editSu(0))
                                    End If
                                    .Cells(iRow, 8).Value = Format(FT47ArrayList(wkTempCnt).xyRuri, "#,##0")
                                    .Cells(iRow, 9).Value = Format(FT47ArrayList(wkTempCnt).xyRara, "#,##0")
                                    If (FT47ArrayList(wkTempCnt).xyRuri <> 0) And (FT47ArrayList(wkTempCnt).xyRara <> 0) Then
                                        xlSyuu = FT47ArrayList(wkTempCnt).xyRara / FT47ArrayList(wkTempCnt).xyRuri * 100
                                    Else
                                        xlSyuu = 0
                                    End If
                                    .Cells(iRow, 10).Value = Format(xlSyuu, "###0.00") & "%"
                                    ' Columns 11 and 12 give this row's share of the customer's
                                    ' totals. For example, xyRuri 300 with tkRuri 1200 gives
                                    ' 300/1200*100 = 25.00%.
                                    If (FT47ArrayList(wkTempCnt).xyRuri <> 0) And (tkRuri <> 0) Then
                                        xlSyuu = FT47ArrayList(wkTempCnt).xyRuri / tkRuri * 100
                                    Else
                                        xlSyuu = 0
                                    End If
                                    .Cells(iRow, 11).Value = Format(xlSyuu, "###0.00") & "%"
                                    If (FT47ArrayList(wkTempCnt).xyRara <> 0) And (tkRara <> 0) Then
                                        xlSyuu = FT47ArrayList(wkTempCnt).xyRara / tkRara * 100
                                    Else
                                        xlSyuu = 0
                                    End If
                                    .Cells(iRow, 12).Value = Format(xlSyuu, "###0.00") & "%"
                                    If (FT47ArrayList.Count - 1 <> wkTempCnt) Then
                                        .Cells(iRow, 13).Value = Format(FT47ArrayList(wkTempCnt).xyTanka, "###0.00")
                                    End If
                                Next

                                ' Rows 1 to 3 are passed as the repeating print titles, and iRow
                                ' with column 13 bounds the filled area.
                                If COMMONMDL.printSetup(MyXL.WorkSheets(xlTCount + 1), "$1:$3", iRow, 13) = False Then
                                    Call COMMONMDL.errProc("frmUriSyohin-xylafTkExcel", "ページ設定に失敗しました。")
                                End If
                                .Cells(2, 1).Select()
                                .UsedRange.Font.Size = 10

                                ' xlTCount advances only after a sheet is fully written, so it
                                ' counts finished sheets and drives both sheet placement and the
                                ' check after the loop.
                                xlTCount = xlTCount + 1
                            End With
                        End If
                    End If
                    Call COMMONMDL.barDisp("得意先台帳", i, FT10ArrayList.Count, Nothing)
                Next i
            End With
            If xlTCount > 0 Then          ' Excel記述が発生しているとき
                For Each xlWorksheet As Object In MyXL.Worksheets
                    ' Each written sheet was renamed to its customer code, so a name still
                    ' beginning with Sheet marks an unused default sheet of the new workbook.
                    If Microsoft.VisualBasic.Left(xlWorksheet.Name, 5) = "Sheet" Then
                        xlWorksheet.Delete()
                    End If
                Next
                Call COMMONMDL.barDisp(Nothing, 0, 0, "得意先台帳")
                MyXL.Application.DisplayAlerts = True

                ' Selecting the first sheet makes Excel open on the first customer.
                MyXL.Worksheets(1).Select()            ' 先頭ページをアクティブにする
                MyXL.Visible = True
            End If
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ' True is returned even when no sheet was written. Exceptions are rethrown unchanged,
            ' after the Finally block has run.
            Return True
        Catch ex As Exception
            Throw
        Finally
            ' This releases the COM reference so the Excel process is not held by this form.
            ' GC.Collect clears any remaining wrappers. An Excel that was never shown (no
            ' customer written, or an error) is quit.
            If System.Runtime.InteropServices.Marshal.IsComObject(MyXL) Then
                If MyXL.Visible = False Then
                    MyXL.DisplayAlerts = False
                    MyXL.Quit()
                End If
                System.Runtime.InteropServices.Marshal.ReleaseComObject(MyXL)
            End If
            MyXL = Nothing
            GC.Collect()
        End Try

    End Function
End Class
