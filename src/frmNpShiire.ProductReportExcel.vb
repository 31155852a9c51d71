' Builds a daily product purchase report in a new Excel workbook from the rows already gathered in
' npView. The product master is read first so that each row's code can be matched to a product
' name. Sheet1 is then formatted by NpSyShiFormat, given a title and a column header, filled with
' a line for each product that has a nonzero monthly amount, and closed with a totals line.
' printSetup receives rows 1 to 3, the barDisp progress bar is cleared, and Excel is made visible
' before the COM reference is released.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Partial Public Class frmNpShiire
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 商品仕入日報作成(エクセル)
    ''' </summary>
    ''' <param name="npView">仕入データレコードセット</param>
    Private Function NpSyShiExcel( _
                           ByRef npView As ArrayList) As Boolean

        Dim appExcel As New Object
        Dim objSheet As Object
        Dim i As Integer, j As Long
        Dim strBuff As String = Nothing
        Dim RecSet As New ArrayList
        Dim recSet2 As New ArrayList
        Dim kZenT As Long
        Dim kKinT As Long
        Dim iK As Single
        Dim rK As Single
        Dim O As Integer

        Try
            ' 商品マスタ取得
            strBuff = "select * from FS30 order by FS30010"
            ' recSet2 holds only the codes, in the same order as RecSet, so IndexOf on a code
            ' gives the position of the full master record; if fetchFS30 returns False both lists
            ' stay empty and no names are filled.
            If fetchFS30(strBuff, RecSet) = True Then
                For i = 0 To RecSet.Count - 1
                    recSet2.Add(RecSet(i).FS30010R)
                Next i
            End If

            Cursor.Current = Cursors.WaitCursor

            ' エクセルオープン
            appExcel = CreateObject("Excel.Application")    'EXCELを開く
            With appExcel
                .Workbooks.Add()    ' ワークブックオブジェクトの追加
                objSheet = .Worksheets("Sheet1")
                objSheet.Select()   'シートを選択

                ' ヘッダー部書式設定
                If NpSyShiFormat(appExcel.Worksheets("Sheet1")) = False Then
                    errProc("frmNpShiire-NpShiExcel", "ｼｰﾄ定義に失敗しました。")
                Else

                    ' ヘッダーセット
                    objSheet.Cells(1, 1).Value = cmbNen.Text & "年" & cmbMonth.Text & "月" & _
                                                 cmbDay.Text & "日～" & cmbtoDay.Text & "日迄"
                    objSheet.Cells(2, 1).Value = VB.Today & "作成"
                    objSheet.Cells(1, 2).Value = "商品仕入日報"

                    ' 罫線のないヘッダーをマージして中央揃え
                    With objSheet.Range(objSheet.Cells(1, 2), objSheet.Cells(1, 3))
                        .MergeCells = True
                        ' -4108 is Excel's centre alignment constant.
                        .HorizontalAlignment = -4108
                    End With

                    objSheet.Cells(3, 1).Value = "コード"
                    objSheet.Cells(3, 2).Value = "商品名"
                    objSheet.Cells(3, 3).Value = "日報"
                    objSheet.Cells(3, 4).Value = "月報"

                    ' 罫線
                    With objSheet.Range(objSheet.Cells(3, 1), objSheet.Cells(3, 4))
                        .HorizontalAlignment = -4108
                        ' Borders 8 and 9 are the top and bottom edges, so the header row is ruled
                        ' above and below.
                        .Borders(8).LineStyle = 1
                        .Borders(9).LineStyle = 1
                    End With


                    '****************************************************************************
                    'データの取り出し
                    '****************************************************************************
                    O = 4
                    ' Rows start at 4, below the header, and advance by 2, which leaves a blank
                    ' row between entries; for example, three kept records land in rows 4, 6 and
                    ' 8, and the totals go in row 10. Records with no code or a zero monthly
                    ' amount are skipped and are not added to the totals.
                    For i = 0 To npView.Count - 1
                        If npView(i).viewCode <> Nothing Then
                            If npView(i).viewmKin <> 0 Then
                                ' The text format keeps the code as typed rather than letting
                                ' Excel convert it to a number.
                                objSheet.Cells(O, 1).NumberFormat = "@"
                                objSheet.Cells(O, 1).Value = npView(i).viewCode

                                ' A code missing from the master gives -1, and the name cell stays
                                ' blank.
                                j = recSet2.IndexOf(npView(i).viewCode)
                                If j <> -1 Then
                                    objSheet.Cells(O, 2).Value = RecSet(j).FS30030R
                                End If
                                ' Format with "###,##0" writes text with thousands separators; for
                                ' example, 1234567 becomes "1,234,567" and 0 becomes "0".
                                objSheet.Cells(O, 3).Value = Format(npView(i).viewdKin, "###,##0")
                                objSheet.Cells(O, 4).Value = Format(npView(i).viewmKin, "###,##0")

                                O = O + 2
                                kZenT = kZenT + npView(i).viewdKin  ' 集計計算
                                kKinT = kKinT + npView(i).viewmKin  ' 集計計算

                            End If
                        End If
                        ' バー表示 
                        barDisp("商品仕入日報", i, npView.Count - 1, Nothing)
                    Next
                    '********************************************************
                    ' ラインのみデータ入り部分エクセルセット
                    '********************************************************
                    objSheet.Range(objSheet.Cells(O, 2), objSheet.Cells(O, 2)).HorizontalAlignment = -4108
                    ' O now points at the row after the last entry, so the totals row sits there
                    ' with a rule on its top edge, and its bottom edge is ruled after the values
                    ' are written.
                    objSheet.Range(objSheet.Cells(O, 1), objSheet.Cells(O, 4)).Borders(8).LineStyle = 1

                    objSheet.Cells(O, 2).Value = "◆◇　合計　◇◆"
                    objSheet.Cells(O, 3).Value = Format(kZenT, "###,##0")
                    objSheet.Cells(O, 4).Value = Format(kKinT, "###,##0")
                    ' 罫線
                    objSheet.Range(objSheet.Cells(O, 1), objSheet.Cells(O, 4)).Borders(9).LineStyle = 1


                    ' "$1:$3" passes the title and header rows to printSetup as a range string.
                    If printSetup(appExcel.Worksheets("Sheet1"), _
                                         "$1:$3", 0, 0) = False Then
                        errProc("frmNpShiire-NyuBunExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                    End If
                    '****************************************************************************
                    '* 開放、終了処理
                    '****************************************************************************
                    objSheet.UsedRange.Font.Size = 10
                    ' Selecting A4 leaves the cursor on the first data row when the workbook
                    ' appears.
                    objSheet.Cells(4, 1).Select()

                    ' ３．バーの表示を消す 
                    barDisp(Nothing, 0, 0, "商品仕入日報")
                End If
                objSheet = Nothing
                Cursor.Current = Cursors.Default

                ' The workbook is left open for the user; nothing here saves it or quits Excel.
                .Visible = True
            End With

            Return True

        Catch ex As Exception
            ' Rethrowing keeps the original stack trace, and the Finally block still runs.
            Throw

        Finally
            ' Releasing the application reference and forcing a collection lets the runtime drop
            ' its hold on the Excel process, while the visible Excel window stays open.
            If System.Runtime.InteropServices.Marshal.IsComObject(appExcel) Then Marshal.ReleaseComObject(appExcel)
            appExcel = Nothing
            GC.Collect()

        End Try
    End Function
End Class
