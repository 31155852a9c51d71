' Builds an Excel workbook through late-bound COM, with one worksheet per entry in the passed
' list, named by its syCode and filled from the class-level FT47ArrayList. FT10 rows are fetched
' once, and their FT10010R codes are copied into a parallel list so that a matching index finds
' the name row. For each entry, xyLafSyPrt and xyLafSet must both return True before a sheet is
' made; xyLafFormat, xyLafSyHeader and printSetup then run on that sheet. Leftover default sheets
' are removed and Excel is shown only when at least one sheet was written. Option Strict Off is
' what lets members on Object, such as .Worksheets or .syCode, bind at run time.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmUriSyohin
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns True whenever the loop finishes, even if some sheets reported errors through
    ''' errProc; exceptions are rethrown after the Finally block, so no False result comes back from
    ''' them.
    ''' </summary>
    Private Function xyLafSyExcel(ByRef FS30ArrayList As ArrayList) As Boolean
        '-------------------------------------------------------------------------------
        ' 機能      : 商品台帳 Excel版
        '
        ' 返り値    : True  - 正常
        '             False - 異常
        '
        '-------------------------------------------------------------------------------
        Dim objExcel As New Object                  ' Excelオブジェクト 
        Dim objBooks As New Object
        Dim intCount1 As Integer
        Dim FT47_idx1 As Long
        Dim intSheet As Integer
        Dim lngLine As Long
        Dim sngMeter As Single
        Dim lngSyuriMeter As Long
        Dim lngSyuraraMeter As Long
        Dim xyArrayList As New ArrayList
        Dim sqlString As String
        Dim FT10ArrayList As New ArrayList
        Dim lngidx As Long

        Try
            '-- INITIALIZE
            xyLafSyExcel = False
            intCount1 = 0
            FT47_idx1 = 0
            lngLine = 1
            intSheet = 0
            lngSyuriMeter = 0
            lngSyuraraMeter = 0
            sngMeter = 0
            ' 商品得意先コードの配列
            sqlString = "select * from FT10 order by FT10010"
            ' FT10ArrayList keeps FT10010R at the same index as its row in xyArrayList, so an
            ' index found in one is valid in the other. If the fetch fails, both lists stay empty
            ' and every name cell is left blank.
            If FETCHCLS.fetchFT10(sqlString, xyArrayList) = True Then
                For intCount1 = 0 To xyArrayList.Count - 1
                    FT10ArrayList.Add(xyArrayList(intCount1).FT10010R)
                Next    '２．データ移送 ok
            End If

            ' エクセルオブジェクト作成
            objExcel = VB.CreateObject("Excel.Application")
            ' Turning alerts off lets the later Delete of default sheets run without a
            ' confirmation prompt.
            objExcel.Application.DisplayAlerts = False
            With objExcel
                .Workbooks.Add()

                ' intSheet counts only the sheets actually created, so it can lag intCount1. For
                ' example, if entry 0 is skipped and entry 1 passes, entry 1 still gets intSheet 0
                ' and renames Sheet1.
                For intCount1 = 0 To FS30ArrayList.Count - 1
                    ' シート定義
                    If xyLafSyPrt(FS30ArrayList, intCount1) AndAlso xyLafSet(intCount1) Then
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                        If intSheet = 0 Then
                            ' The first written entry reuses the new workbook's default sheet,
                            ' which must be named "Sheet1", instead of adding a new one.
                            .Worksheets("Sheet1").Name = FS30ArrayList(intCount1).syCode
                        Else
                            ' Adding after the last created sheet keeps the tabs in list order,
                            ' and the added sheet becomes ActiveSheet, which is then renamed.
                            .Worksheets.Add(after:=.Worksheets(intSheet))
                            .ActiveSheet.Name = FS30ArrayList(intCount1).syCode
                        End If

                        ' フォーマット
                        If xyLafFormat(objExcel.WorkSheets(intSheet + 1)) = False Then
                            Call errProc("frmUriSyohin-xyLafSyExcel", "ｼｰﾄ定義に失敗しました。")
                        Else
                            ' Rows 1 to 3 are the header, and data starts at row 4. Row 3 is also
                            ' the marker that triggers the header once, because lngLine moves past
                            ' it on the first data row.
                            lngLine = 3
                            ' The entry's own totals are the denominators for the share columns 11
                            ' and 12.
                            lngSyuriMeter = FS30ArrayList(intCount1).syRuri
                            lngSyuraraMeter = FS30ArrayList(intCount1).syRara

                            With .WorkSheets(intSheet + 1)
                                '-------------------------
                                ' データ行処理
                                '-------------------------
                                For FT47_idx1 = 0 To FT47ArrayList.Count - 1

                                    ' ヘッダー
                                    If lngLine = 3 Then
                                        If xyLafSyHeader(objExcel.WorkSheets(intSheet + 1), FS30ArrayList, intCount1) = False Then
                                            Call errProc("frmUriSyouhin-xylafSyExcel", "ヘッダー作成に失敗しました。")
                                        End If
                                    End If
                                    lngLine = lngLine + 1

                                    '-----------------------
                                    ' 印字処理
                                    '-----------------------
                                    .Cells(lngLine, 1).NumberFormat = "@"
                                    .Cells(lngLine, 1).Value = FT47ArrayList(FT47_idx1).xyCode
                                    ' 商品得意先名称
                                    If (FT47ArrayList.Count - 1) <> FT47_idx1 Then
                                        ' ArrayList.IndexOf matches with Equals, so xyCode must
                                        ' equal FT10010R in both type and value; with no match,
                                        ' column 2 is left empty.
                                        lngidx = FT10ArrayList.IndexOf(FT47ArrayList(FT47_idx1).xyCode)
                                        If lngidx <> -1 Then
                                            .Cells(lngLine, 2).Value = xyArrayList(lngidx).FT10060R
                                        End If
                                    Else
                                        .Cells(lngLine, 2).Value = "◆◇　合計　◇◆"
                                    End If

                                    If (FT47ArrayList.Count - 1) <> FT47_idx1 Then
                                        ' 仕入れ数量
                                        .Cells(lngLine, 3).Value = Format(FT47ArrayList(FT47_idx1).xyMsu, editSu(0))
                                    End If
                                    .Cells(lngLine, 4).Value = Format(FT47ArrayList(FT47_idx1).xyMuri, "#,##0")
                                    .Cells(lngLine, 5).Value = Format(FT47ArrayList(FT47_idx1).xyMara, "#,##0")
                                    ' The ratio is computed only when both values are nonzero. For
                                    ' example, xyMuri 200000 and xyMara 150000 give 75.00%.
                                    If (FT47ArrayList(FT47_idx1).xyMuri <> 0) And (FT47ArrayList(FT47_idx1).xyMara <> 0) Then
                                        '仕入れ率	='13'!E6/'13'!D6*100
                                        sngMeter = (FT47ArrayList(FT47_idx1).xyMara) / (FT47ArrayList(FT47_idx1).xyMuri) * 100
                                    Else
                                        sngMeter = 0
                                    End If
                                    '仕入れＡ	='13'!E6/'13'!D6*100
                                    .Cells(lngLine, 6).Value = Format(sngMeter, "###0.00") & "%"
                                    ' 粗利率
                                    If (FT47ArrayList.Count - 1) <> FT47_idx1 Then
                                        .Cells(lngLine, 7).Value = Format(FT47ArrayList(FT47_idx1).xyRsu, editSu(0))

                                    End If
                                    .Cells(lngLine, 8).Value = Format(FT47ArrayList(FT47_idx1).xyRuri, "#,##0")
                                    .Cells(lngLine, 9).Value = Format(FT47ArrayList(FT47_idx1).xyRara, "#,##0")
                                    '仕入れＡ	='13'!E6/'13'!D6*100
                                    If (FT47ArrayList(FT47_idx1).xyRuri <> 0) And (FT47ArrayList(FT47_idx1).xyRara <> 0) Then
                                        ' This is the same ratio as column 6, using the R figures.
                                        ' For example, xyRuri 80000 and xyRara 20000 give 25.00%.
                                        sngMeter = (FT47ArrayList(FT47_idx1).xyRara / FT47ArrayList(FT47_idx1).xyRuri) * 100
                                    Else
                                        sngMeter = 0
                                    End If
                                    .Cells(lngLine, 10).Value = Format(sngMeter, "###0.00") & "%"
                                    ' 売上率
                                    If (FT47ArrayList(FT47_idx1).xyRuri <> 0) And (lngSyuriMeter <> 0) Then
                                        sngMeter = (FT47ArrayList(FT47_idx1).xyRuri / lngSyuriMeter) * 100
                                    Else
                                        sngMeter = 0
                                    End If
                                    .Cells(lngLine, 11).Value = Format(sngMeter, "###0.00") & "%"
                                    ' 粗利額 FT47ArrayList(FT47_idx1).xyRuri - FT47ArrayList(FT47_idx1).xyRara
                                    If (FT47ArrayList(FT47_idx1).xyRara <> 0) And (lngSyuraraMeter <> 0) Then
                                        sngMeter = (FT47ArrayList(FT47_idx1).xyRara / lngSyuraraMeter) * 100
                                    Else
                                        sngMeter = 0
                                    End If
                                    .Cells(lngLine, 12).Value = Format(sngMeter, "###0.00") & "%"
                                    ' 単価	FT47ArrayList(FT47_idx1).xyRara / xyMsu
                                    If (FT47ArrayList.Count - 1) <> FT47_idx1 Then
                                        .Cells(lngLine, 13).Value = Format(FT47ArrayList(FT47_idx1).xyTanka, "###0.00")
                                    End If
                                Next

                                '------------------------------------
                                ' ページ設定 商品勘定
                                '------------------------------------
                                If printSetup(objExcel.WorkSheets(intSheet + 1), _
                                                "$1:$3", lngLine, 13) = False Then
                                    Call errProc("frmUriSyohin-xyLafSyExcel", "ページ設定に失敗しました。")
                                End If


                                .Cells(2, 1).Select()
                                ' The font size is set after all writes so that it covers every
                                ' filled cell.
                                .UsedRange.Font.Size = 10

                                intSheet = intSheet + 1  ' シート番号更新
                            End With
                        End If
                    End If

                    ' Progress advances for every entry, including those skipped when xyLafSyPrt
                    ' or xyLafSet fails.
                    Call barDisp("商品台帳", intCount1, FS30ArrayList.Count, Nothing)
                Next intCount1
            End With

            ' When no sheet was written, Excel stays hidden, and the Finally block quits it.
            If intSheet > 0 Then
                For Each objWorksheet As Object In objExcel.Worksheets

                    ' Any sheet whose name starts with "Sheet" is removed, such as defaults that
                    ' were never renamed.
                    If VB.Left(objWorksheet.Name, 5) = "Sheet" Then
                        objWorksheet.Delete()
                    End If
                Next objWorksheet
                Call barDisp(Nothing, 0, 0, "商品台帳")

                objExcel.Application.DisplayAlerts = True
                objExcel.Worksheets(1).Select()
                ' Visible is the flag the Finally block checks to decide whether to leave Excel
                ' running for the user.
                objExcel.Visible = True
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            xyLafSyExcel = True

        Catch ex As Exception
            ' A bare Throw keeps the original stack trace, and the Finally block still runs first.
            Throw
        Finally

            ' Runs even after an exception, so the COM reference is released. A visible Excel
            ' stays open for the user; one never shown (no product written, or an error) is quit.
            If System.Runtime.InteropServices.Marshal.IsComObject(objExcel) Then
                If objExcel.Visible = False Then
                    objExcel.DisplayAlerts = False
                    objExcel.Quit()
                End If
                ' Releasing the wrapper drops this process's reference to the Excel instance,
                ' whether it was quit or left open.
                Call System.Runtime.InteropServices.Marshal.ReleaseComObject(objExcel)      ' 解放
            End If
            objExcel = Nothing
            GC.Collect()
        End Try

    End Function

End Class
