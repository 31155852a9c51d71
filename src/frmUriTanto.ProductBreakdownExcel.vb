' Builds an Excel workbook through late-bound COM automation, with one worksheet for each person
' in FS41ArrayList that passes tanPrtOk and 内訳Set, listing that person's product rows from
' tanMeiArrayList with amounts and percentage ratios. Code names come from the FS30 master, which
' is loaded first into A_Rec alongside a parallel list of codes used for lookup. Once every sheet
' is filled, the remaining default "Sheet" sheets are deleted and Excel is shown. The COM object
' is released in Finally whether or not an error occurs.
Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------------------
    '   担当者別商品内訳表　Excel
    '------------------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------
    Private Function tanSyExcel(ByRef FS41ArrayList As ArrayList) As Boolean
        Dim i As Integer = 0
        Dim j As Long = 0
        ' k is the current Excel row; it is reset to 3 for each sheet, so data rows start at row
        ' 4, below the three header rows.
        Dim k As Long = 1
        Dim myRow As Boolean = False
        ' myPage counts the sheets created so far; the sheet being filled is always index myPage +
        ' 1.
        Dim myPage As Integer = 0
        Dim myLineSonDbl As Long = 0
        Dim myLineAraDbl As Long = 0
        Dim myPercent As Single = 0
        Dim ToEx As New Object
        Dim ToBook As New Object
        Dim A_Rec As New ArrayList
        Dim strSQL As String = Nothing
        Dim tanMcodeALIST As New ArrayList
        Dim m As Long = 0

        Try
            '-------------------------------------------------------------------------------------
            '   FS30=担当者マスター
            '   【商品内訳表】 ****************ver1.0    2008/01/21
            '-------------------------------------------------------------------------------------
            strSQL = "select * from FS30 order by FS30010"
            ' A_Rec keeps the FS30 records and tanMcodeALIST their codes in the same order, so an
            ' index found in the code list reads the matching record.
            If fetchFS30(strSQL, A_Rec) Then
                For i = 0 To A_Rec.Count - 1
                    tanMcodeALIST.Add(A_Rec(i).FS30010R)
                Next i
            End If

            ToEx = CreateObject("Excel.Application")
            ' Alerts are off so that deleting sheets later raises no confirmation prompts.
            ToEx.Application.DisplayAlerts = False
            With ToEx
                .Workbooks.Add()

                '-----------------------------------------------------------------------------
                '   表の作成
                For i = 0 To FS41ArrayList.Count - 1

                    ' Both calls must return True, and the rows below are read from
                    ' tanMeiArrayList only after 内訳Set(i) has run for this person.
                    If tanPrtOk(FS41ArrayList, i) AndAlso 内訳Set(i) Then

                        ' マウスポインタを砂時計にする
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                        'シート作成
                        If myPage = 0 Then
                            ' The first sheet reuses the workbook's default "Sheet1"; later sheets
                            ' are inserted after the last one created, so sheet order follows
                            ' FS41ArrayList order.
                            .Worksheets("Sheet1").Name = FS41ArrayList(i).tanname
                        Else
                            .Worksheets.Add(after:=.Worksheets(myPage))
                            .ActiveSheet.Name = FS41ArrayList(i).tanname
                        End If

                        ' On failure only errProc is called, and myPage is not advanced.
                        If Not tanFormat(ToEx.WorkSheets(myPage + 1)) Then
                            errProc("frmUriTanto-tanSyExcel", "ｼｰﾄ定義に失敗しました。")
                        Else
                            k = 3
                            ' The person's own totals become the denominators for the share
                            ' columns 9 and 10.
                            myLineSonDbl = FS41ArrayList(i).tanRuri
                            myLineAraDbl = FS41ArrayList(i).tanRara

                            With .WorkSheets(myPage + 1)
                                For j = 0 To tanMeiArrayList.Count - 1
                                    '-----------------------------------------------------------------------------
                                    ' Excel 列見出し（1,列の項目名を設定）****************ver1.0    2008/01/21
                                    If k = 3 Then
                                        ' The header is written once per sheet, while k is still 3
                                        ' and before the first data row.
                                        If Not tanExcelHeader(ToEx.WorkSheets(myPage + 1), FS41ArrayList, i) Then
                                            errProc("frmUriTanto-tanSyExcel", "ヘッダー作成に失敗しました。")
                                        End If
                                    End If
                                    '-----------------------------------------------------------------------------

                                    k = k + 1
                                    ' Text format keeps leading zeros in the code.
                                    .Cells(k, 1).NumberFormat = "@"
                                    .Cells(k, 1).Value = tanMeiArrayList(j).tanMCode

                                    ' The last entry of tanMeiArrayList is always written as the
                                    ' total row; for the other rows, an unknown code leaves the
                                    ' name cell empty.
                                    If j <> tanMeiArrayList.Count - 1 Then
                                        m = tanMcodeALIST.IndexOf(tanMeiArrayList(j).tanMCode)
                                        If m <> -1 Then
                                            .Cells(k, 2).Value = A_Rec(m).FS30030R
                                        End If
                                    Else
                                        .Cells(k, 2).Value = "◆◇　合計　◇◆"
                                    End If
                                    ' Columns 3 to 5 hold tanMMuri, tanMMara and their ratio, and
                                    ' columns 6 to 8 do the same for tanMRuri and tanMRara; all
                                    ' values are written as formatted strings.
                                    .Cells(k, 3).Value = Format(tanMeiArrayList(j).tanMMuri, "#,##0")
                                    .Cells(k, 4).Value = Format(tanMeiArrayList(j).tanMMara, "#,##0")

                                    ' For example, 250 / 1,000 * 100 = 25 is written as "25.00%";
                                    ' a zero in either value gives 0.00% and avoids division by
                                    ' zero.
                                    If tanMeiArrayList(j).tanMMuri <> 0 And tanMeiArrayList(j).tanMMara <> 0 Then
                                        myPercent = tanMeiArrayList(j).tanMMara / tanMeiArrayList(j).tanMMuri * 100
                                    Else
                                        myPercent = 0
                                    End If
                                    .Cells(k, 5).Value = Format(myPercent, "###0.00") & "%"

                                    .Cells(k, 6).Value = Format(tanMeiArrayList(j).tanMRuri, "###,##0")
                                    .Cells(k, 7).Value = Format(tanMeiArrayList(j).tanMRara, "###,##0")

                                    If tanMeiArrayList(j).tanMRuri <> 0 And tanMeiArrayList(j).tanMRara <> 0 Then
                                        myPercent = tanMeiArrayList(j).tanMRara / tanMeiArrayList(j).tanMRuri * 100
                                    Else
                                        myPercent = 0
                                    End If
                                    .Cells(k, 8).Value = Format(myPercent, "###0.00") & "%"

                                    ' Each row's share of the person's total, e.g. tanMRuri 300
                                    ' against myLineSonDbl 1,200 gives "25.00%".
                                    If tanMeiArrayList(j).tanMRuri <> 0 And myLineSonDbl <> 0 Then
                                        myPercent = tanMeiArrayList(j).tanMRuri / myLineSonDbl * 100
                                    Else
                                        myPercent = 0
                                    End If
                                    .Cells(k, 9).Value = Format(myPercent, "###0.00") & "%"

                                    If tanMeiArrayList(j).tanMRara <> 0 And myLineAraDbl <> 0 Then
                                        myPercent = tanMeiArrayList(j).tanMRara / myLineAraDbl * 100
                                    Else
                                        myPercent = 0
                                    End If
                                    .Cells(k, 10).Value = Format(myPercent, "###0.00") & "%"
                                Next j
                                ' printSetup receives rows 1 to 3 as a range together with the
                                ' last filled row k and the column count 10.
                                If printSetup(ToEx.WorkSheets(myPage + 1), "$1:$3", k, 10) = False Then
                                    errProc("frmUriTanto-tanSyExcel", "ページ設定に失敗しました。")
                                End If
                                .Cells(2, 1).Select()
                                .UsedRange.Font.Size = 10

                                myPage = myPage + 1
                            End With
                        End If
                    End If
                    barDisp("担当者商品内訳表", i, FS41ArrayList.Count, Nothing)
                Next i
            End With

            ' When no sheet was created, Excel is never made visible and is only released in
            ' Finally.
            If myPage > 0 Then
                For Each ToSheet As Object In ToEx.Worksheets
                    ' Any sheet whose name still starts with "Sheet" is deleted, which leaves only
                    ' the sheets that were renamed to a person's name.
                    If Microsoft.VisualBasic.Left(ToSheet.Name, 5) = "Sheet" Then
                        ToSheet.Delete()
                    End If
                Next
                barDisp(Nothing, 0, 0, "担当者商品内訳表")

                ToEx.Application.DisplayAlerts = True
                '-----------------------------------------------------------------------------
                '   先頭のシートを表示
                ToEx.Worksheets(1).Select() ''' A_trout.EX.Worksheets.Item(1).Selectではエラー
                ToEx.Visible = True
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' The result is True whenever no exception escapes, even if errProc was called along
            ' the way.
            tanSyExcel = True

        Catch ex As System.Exception
            ' A bare Throw keeps the original stack trace, and Finally still runs before the
            ' exception leaves the method.
            Throw
        Finally
            ' Releasing the COM reference and forcing a collection drops this process's hold on
            ' Excel; a visible Excel window stays open for the user.
            If System.Runtime.InteropServices.Marshal.IsComObject(ToEx) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(ToEx)
            ToEx = Nothing
            System.GC.Collect()
        End Try
    End Function

End Class
